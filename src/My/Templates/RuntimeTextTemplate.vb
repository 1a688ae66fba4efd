' Accumulates generated text in a StringBuilder and inserts the current indent at the start of
' each output line. Indents form a stack: PushIndent appends a string to the current indent and
' records its length, and PopIndent removes that many characters from the end. Write tracks
' whether the output ends in a newline, so the indent is added before the next text rather than
' after a trailing line break. Errors and warnings are collected instead of thrown, and the
' derived class returns the builder's contents as the transformation result.
Imports System.Globalization
Imports System.Text
Namespace My.Templates
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "12.0.0.0")> _
Public Class RuntimeTextTemplate1Base
#Region "Fields"
    ''' <summary>
    ''' Created on first read of GenerationEnvironment. Assigning through the property replaces it,
    ''' and Write and WriteLine then append to the new builder.
    ''' </summary>
    Private generationEnvironmentField As StringBuilder
    Private errorsField As Global.System.CodeDom.Compiler.CompilerErrorCollection
    ''' <summary>
    ''' Holds one entry per PushIndent, the length of the text that call appended, so PopIndent
    ''' knows how many characters to cut.
    ''' </summary>
    Private indentLengthsField As List(Of Integer)
    Private currentIndentField As String = ""
    ''' <summary>
    ''' True when the last text written ended in a newline, so the next Write emits the indent
    ''' before its text.
    ''' </summary>
    Private endsWithNewline As Boolean
    ''' <summary>
    ''' The dictionary used to store unhosted values that will be passed from the transformation
    ''' session to the runtime host
    ''' </summary>
    Private sessionField As IDictionary(Of String, Object)
#End Region
#Region "Properties"
    ''' <summary>
    ''' The string builder that generation-time code is using to assemble generated output
    ''' </summary>
    Protected Property GenerationEnvironment() As StringBuilder
        Get
            If generationEnvironmentField Is Nothing Then
                generationEnvironmentField = New StringBuilder()
            End If
            Return generationEnvironmentField
        End Get
        Set
            generationEnvironmentField = value
        End Set
    End Property
    '/ <summary>
    '/ The error collection for the generation process
    '/ </summary>
    Public ReadOnly Property Errors() As CodeDom.Compiler.CompilerErrorCollection
        Get
            If (Me.errorsField Is Nothing) Then
                Me.errorsField = New CodeDom.Compiler.CompilerErrorCollection()
            End If
            Return Me.errorsField
        End Get
    End Property
    '/ <summary>
    '/ A list of the lengths of each indent that was added with PushIndent
    '/ </summary>
    Private ReadOnly Property indentLengths() As List(Of Integer)
        Get
            If (Me.indentLengthsField Is Nothing) Then
                Me.indentLengthsField = New List(Of Integer)()
            End If
            Return Me.indentLengthsField
        End Get
    End Property
    '/ <summary>
    '/ Gets the current indent we use when adding lines to the output
    '/ </summary>
    Public ReadOnly Property CurrentIndent() As String
        Get
            Return Me.currentIndentField
        End Get
    End Property
    '/ <summary>
    '/ Current transformation session
    '/ </summary>
    Public Overridable Property Session() As IDictionary(Of String, Object)
        Get
            Return Me.sessionField
        End Get
        Set
            Me.sessionField = value
        End Set
    End Property
#End Region
#Region "Methods"
    '/ <summary>
    '/ Write text directly into the generated output
    '/ </summary>
    Public Sub Write(ByVal textToAppend As String)
        If (String.IsNullOrEmpty(textToAppend)) Then
            Return
        End If
        ' The indent goes in only at the very start of the output or after a line break, so text
        ' written in several pieces on one line is indented once.
        If ((Me.GenerationEnvironment.Length = 0) _
                    OrElse Me.endsWithNewline) Then
            Me.GenerationEnvironment.Append(Me.currentIndentField)
            Me.endsWithNewline = false
        End If
        If (textToAppend.EndsWith(Global.System.Environment.NewLine, Global.System.StringComparison.CurrentCulture)) Then
            Me.endsWithNewline = true
        End If
        If (Me.currentIndentField.Length = 0) Then
            Me.GenerationEnvironment.Append(textToAppend)
            Return
        End If
        ' Each embedded line break gets the indent after it. With an indent of two spaces and the
        ' text a, NewLine, b, NewLine, the builder already holds the two spaces and the text
        ' becomes a, NewLine, two spaces, b, NewLine, two spaces.
        textToAppend = textToAppend.Replace(Global.System.Environment.NewLine, (Global.System.Environment.NewLine + Me.currentIndentField))
        ' When the text ends in a newline, the indent after the last break is cut by its length,
        ' leaving a, NewLine, two spaces, b, NewLine. The flag set above makes the next Write add
        ' that indent instead.
        If Me.endsWithNewline Then
            Me.GenerationEnvironment.Append(textToAppend, 0, (textToAppend.Length - Me.currentIndentField.Length))
        Else
            Me.GenerationEnvironment.Append(textToAppend)
        End If
    End Sub
    '/ <summary>
    '/ Write text directly into the generated output
    '/ </summary>
    Public Sub WriteLine(ByVal textToAppend As String)
        Me.Write(textToAppend)
        ' The flag is set after the break, so the next Write starts the new line with the indent,
        ' even when textToAppend was empty and Write returned early.
        Me.GenerationEnvironment.AppendLine
        Me.endsWithNewline = true
    End Sub
    '/ <summary>
    '/ Write formatted text directly into the generated output
    '/ </summary>
    Public Sub Write(ByVal format As String, ByVal ParamArray args() As Object)
        ' Arguments are formatted with the current culture, unlike ToStringHelper, which defaults
        ' to the invariant culture.
        Me.Write(String.Format(CultureInfo.CurrentCulture, format, args))
    End Sub
    '/ <summary>
    '/ Write formatted text directly into the generated output
    '/ </summary>
    Public Sub WriteLine(ByVal format As String, ByVal ParamArray args() As Object)
        Me.WriteLine(String.Format(CultureInfo.CurrentCulture, format, args))
    End Sub
    '/ <summary>
    '/ Raise an error
    '/ </summary>
    Public Sub [Error](ByVal message As String)
        ' Errors are recorded, not thrown, so callers check Errors after the transformation to
        ' learn whether it failed.
        Dim [error] As CodeDom.Compiler.CompilerError = New CodeDom.Compiler.CompilerError()
        [error].ErrorText = message
        Me.Errors.Add([error])
    End Sub
    '/ <summary>
    '/ Raise a warning
    '/ </summary>
    Public Sub Warning(ByVal message As String)
        Dim [error] As CodeDom.Compiler.CompilerError = New CodeDom.Compiler.CompilerError()
        [error].ErrorText = message
        [error].IsWarning = true
        Me.Errors.Add([error])
    End Sub
    '/ <summary>
    '/ Increase the indent
    '/ </summary>
    Public Sub PushIndent(ByVal indent As String)
        If (indent Is Nothing) Then
            Throw New ArgumentNullException("indent")
        End If
        Me.currentIndentField = (Me.currentIndentField + indent)
        ' A length is recorded even for an empty string, so each PopIndent undoes exactly one
        ' PushIndent.
        Me.indentLengths.Add(indent.Length)
    End Sub
    '/ <summary>
    '/ Remove the last indent that was added with PushIndent
    '/ </summary>
    Public Function PopIndent() As String
        Dim returnValue As String = ""
        If (Me.indentLengths.Count > 0) Then
            ' Takes the last recorded length off the stack. With an empty stack or a zero length,
            ' nothing changes and an empty string is returned. With two spaces and then a tab
            ' pushed, PopIndent returns the tab and leaves two spaces.
            Dim indentLength As Integer = Me.indentLengths(Me.indentLengths.Count - 1)
            Me.indentLengths.RemoveAt((Me.indentLengths.Count - 1))
            If (indentLength > 0) Then
                returnValue = Me.currentIndentField.Substring((Me.currentIndentField.Length - indentLength))
                Me.currentIndentField = Me.currentIndentField.Remove((Me.currentIndentField.Length - indentLength))
            End If
        End If
        Return returnValue
    End Function
    '/ <summary>
    '/ Remove any indentation
    '/ </summary>
    Public Sub ClearIndent()
        ' Drops the whole stack, so later PopIndent calls return empty strings until PushIndent is
        ' called again.
        Me.indentLengths.Clear
        Me.currentIndentField = ""
    End Sub
#End Region
#Region "ToString Helpers"
    '/ <summary>
    '/ Utility class to produce culture-oriented representation of an object as a string.
    '/ </summary>
    Public Class ToStringInstanceHelper
        ''' <summary>
        ''' Defaults to the invariant culture. The setter ignores Nothing, so a provider is always
        ''' present.
        ''' </summary>
        Private formatProviderField As IFormatProvider = CultureInfo.InvariantCulture
        '/ <summary>
        '/ Gets or sets format provider to be used by ToStringWithCulture method.
        '/ </summary>
        Public Property FormatProvider() As IFormatProvider
            Get
                Return Me.formatProviderField
            End Get
            Set
                If (value IsNot Nothing) Then
                    Me.formatProviderField = value
                End If
            End Set
        End Property
        '/ <summary>
        '/ This is called from the compile/run appdomain to convert objects within an expression block to a string
        '/ </summary>
        Public Function ToStringWithCulture(ByVal objectToConvert As Object) As String
            If (objectToConvert Is Nothing) Then
                Throw New ArgumentNullException("objectToConvert")
            End If
            Dim t As Type = objectToConvert.GetType
            ' Looks on the runtime type for a public ToString overload taking exactly one
            ' IFormatProvider, as numbers and dates have. Types without one fall back to plain
            ' ToString, which ignores the provider.
            Dim method As Reflection.MethodInfo = t.GetMethod("ToString", New Type() {GetType(IFormatProvider)})
            If (method Is Nothing) Then
                Return objectToConvert.ToString
            End If
            Return CType(method.Invoke(objectToConvert, New Object() {Me.formatProviderField}),String)
        End Function
    End Class
   
    Private toStringHelperField As ToStringInstanceHelper = New ToStringInstanceHelper
    
    '/ <summary>
    '/ Helper to produce culture-oriented representation of an object as a string
    '/ </summary>
    Public ReadOnly Property ToStringHelper() As ToStringInstanceHelper
        Get
            Return Me.toStringHelperField
        End Get
    End Property
#End Region
End Class
''' <summary>
''' Class to produce the template output
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "12.0.0.0")> _
Public Class RuntimeTextTemplate1
    Inherits RuntimeTextTemplate1Base
    '/ <summary>
    '/ Create the template output
    '/ </summary>
    Public Overridable Function TransformText() As String
        ' Returns everything appended so far without clearing the builder, so a second call also
        ' includes the earlier output.
        Return Me.GenerationEnvironment.ToString
    End Function
End Class
End Namespace
