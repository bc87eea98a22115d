' Exposes XlPivotCellType as a script element that applies to the Excel subject type and resolves
' to the pivot-cell-type type, which is the subject type of the xlPivotCellValue,
' xlPivotCellPivotItem and xlPivotCellSubtotal resolvers. The resolver describes itself through
' its properties. InitializeMetadata registers its one nested action. That action's CanHandle
' decides whether an accessor fits, and its Execute writes the typed result onto that accessor.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export under the IElementResolver contract lets a composition container discover this
''' resolver without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlPivotCellTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None is passed rather than Constant because this element yields a type and no fixed
        ' value.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPivotCellType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPivotCellTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpivotcelltype"
        End Get
    End Property
    ''' <summary>
    ''' TypeId returns the shared Id, so instance and static lookups both give
    ''' "excel.xlpivotcelltype", the prefix of the child constant ids.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlpivotcelltype"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds above, so
            ' they must be changed together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotCellTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result carries only a TypeId and no value. It is stored on the accessor with
            ' resolved set and then returned.
            Dim result As Result = New Result()
            result.TypeId = ExcelXlPivotCellTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
