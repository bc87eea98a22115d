' Supplies xlArrangeStyleTiled as an integer script value on subjects typed
' ExcelXlArrangeStyleType.Id. The exported resolver registers one action_noparam, marked Constant,
' in InitializeMetadata. When the accessor has no parameters, Execute wraps the literal 1 with
' IntegerType.Result. It stores the result on the accessor, sets resolved and returns the same
' object.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlArrangeStyleTiledResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant is passed here, while XlArrangeStyleResolver passes None for its own action.
        Dim noParamAction = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArrangeStyleTiled"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlArrangeStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlarrangestyle.xlarrangestyletiled"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The arguments run as name, attributes, subject id and result id, matching
            ' SubjectTypeIds and ResultTypeIds of the enclosing class.
            MyBase.New("noparam", attributes, ExcelXlArrangeStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlArrowHeadLengthShortResolver and xlArrowHeadWidthNarrowResolver return the same 1,
            ' so the integer alone does not show which constant produced it.
            Dim elementResult = IntegerType.Result(1)

            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
