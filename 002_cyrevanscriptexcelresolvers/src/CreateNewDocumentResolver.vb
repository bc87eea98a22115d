' Makes a hyperlink's CreateNewDocument call available as a script element. One action is
' registered with Filename, EditNow and Overwrite parameters. The nested action accepts the call
' only after an element that yielded a hyperlink. It passes three parsed arguments to
' CreateNewDocument and resolves to an empty result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CreateNewDocumentResolver
    Inherits AbstractExcelResolver


    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()

        Dim action As action_hyperlink_createnewdocument

        ' [Hyperlink] CreateNewDocument()
        '
        '   Creates a new file on the local computer.
        action = New action_hyperlink_createnewdocument(ResolverActionAttributes.None)
        ' Filename, EditNow and Overwrite reach CreateNewDocument as param1, param2 and param3, in
        ' this order.
        action.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        action.Add(New ElementResolverParameter("EditNow", BooleanType.Id, False))
        action.Add(New ElementResolverParameter("Overwrite", BooleanType.Id, False))
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreateNewDocument"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelHyperlinkType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The empty result type matches Execute, which discards anything the call returns and
            ' sets EmptyType.Result().
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.createnewdocument"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "createnewdocument"
        End Get
    End Property


    Public Class action_hyperlink_createnewdocument
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Checks the type id of the preceding element's result; only a hyperlink returns True.
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim subject, param1, param2, param3

            ' Unlike the other actions, this one does not branch on argument count: all three
            ' accessor parameters are parsed and passed on every call, whatever the script
            ' supplied.
            subject = accessor.prev.result.Obj
            param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            subject.CreateNewDocument(param1, param2, param3)
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
