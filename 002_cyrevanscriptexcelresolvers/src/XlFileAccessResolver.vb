''' <summary>
''' Resolves XlFileAccess to a result whose type is ExcelXlFileAccessType but which holds no value;
''' this happens only when it is read with no arguments from a subject of the Excel type. That type
''' id is the subject type that xlReadOnlyResolver and xlReadWriteResolver declare, so this result
''' has the type those resolvers expect. The class is exported through MEF as an IElementResolver,
''' and InitializeMetadata puts its one action into the inherited _actions list.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlFileAccessResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Passes no attributes, unlike the constant resolvers in this set, which all pass
        ' static_access_only.
        Dim a = New action_noparam(common.ResolverActionAttributes.none)
        Me._actions.Add(a)
    End Sub
    Public Class action_noparam
        Inherits common.ElementResolverAction
        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFileAccessType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Any argument makes the action decline, so only a bare access is handled here.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim r As New common.Result
            ' Only TypeId is filled in, so the result carries a type but no value.
            r.TypeId = ExcelXlFileAccessType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlFileAccess"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFileAccessType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlfileaccess"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlfileaccess"
        End Get
    End Property
End Class
