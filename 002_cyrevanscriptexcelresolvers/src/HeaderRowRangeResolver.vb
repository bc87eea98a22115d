' Reads the HeaderRowRange of a list object and passes it on as a range, so a script chain can go
' on into range members. Unlike the other resolvers here, it derives from
' AbstractExcelCollectionResolver. Its single action is chosen when the previous result carries
' the list-object type id, and it has no setter branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))> _
Public Class HeaderRowRangeResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        ' Registers the one action, with Nothing attributes.
        Dim a1 As New action_listobject_headerrowrange(Nothing)
        _actions.Add(a1)


    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "HeaderRowRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.headerrowrange"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "headerrowrange"
        End Get
    End Property
#Region "actions"

    Public Class action_listobject_headerrowrange
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the preceding result's type id decides whether this action applies.
            If Not accessor.Prev.Result.TypeId = ExcelListObjectType.Id Then Return False
            Return True
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As cyrevan.script.common.Scope, context As ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' isSettingValue is never consulted, so every call reads and an assignment is not
            ' written back.
            Dim listobject As Object = accessor.Prev.Result.Obj
            Dim value = listobject.HeaderRowRange
            ' Wrapping with ExcelRangeType gives the result the range type id, which the next
            ' chain element's CanHandle compares against.
            accessor.result = ExcelRangeType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
#End Region

End Class
