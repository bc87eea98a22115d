' Lets a script read or write the display text of an Excel hyperlink object. The class is exported
' through MEF as an IElementResolver, and InitializeMetadata registers the single nested action
' that does the work. When the previous step in the accessor chain produced a hyperlink-typed
' result, CanHandle accepts it. Execute then either reads TextToDisplay into a string result or
' writes the script value into it. The property is reached by late binding on the underlying
' object in both directions.
Imports System.ComponentModel.Composition

''' <summary>
''' UIA Resolver TextToDisplay
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextToDisplayResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' initialize actions
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The action gets the hyperlink subject type and the string result type, matching
        ' SubjectTypeIds and ResultTypeIds below.
        Dim a As New action_hyperlink_texttodisplay(common.ResolverActionAttributes.None)

        ' _actions is inherited; this resolver adds exactly one action to it.
        _actions.Add(a)
    End Sub

    ''' <summary>
    ''' get the name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextToDisplay"
        End Get
    End Property

    ''' <summary>
    ''' check data type can process
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelHyperlinkType.Id
        End Get
    End Property

    ''' <summary>
    ''' result type ID
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return common.StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so the same text can be used without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.texttodisplay"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "texttodisplay"
        End Get
    End Property

    Public Class action_hyperlink_texttodisplay
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, common.StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Execute uses prev.result.Obj without a type check of its own, so it relies on this
            ' test accepting only hyperlink results.
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = common.ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' The write goes through late binding, so an object without this member, or one
                ' that rejects the value, throws at this assignment.
                obj.TextToDisplay = value
                ' After a set, the result stays the hyperlink itself rather than the new text, so
                ' a following step still works on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.TextToDisplay
                ' The get path wraps whatever the property returns in a string result.
                accessor.result = common.StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
