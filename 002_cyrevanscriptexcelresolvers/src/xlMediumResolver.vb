' Resolves xlMedium to the integer -4138 when it is reached from a value typed
' ExcelXlBorderWeightType.Id. The class is exported to MEF as an IElementResolver. It registers
' one NeedExpand action that accepts only zero-parameter references. That action's Execute stores
' an IntegerType result on the accessor, sets resolved, and returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' Medium.
<Export(GetType(IElementResolver))>
Public Class xlMediumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' NeedExpand is used here, as in every constant resolver; XlBorderWeightResolver itself
        ' passes None.
        Dim a_noparam = New action_noparam(ResolverActionAttributes.NeedExpand)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMedium"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlBorderWeightType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id is the weight resolver's id plus ".xlmedium", and TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlborderweight.xlmedium"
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

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBorderWeightType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless references alone match; all other counts return False.
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike the other weights, 1, 2 and 4, this value is negative, so code that orders
            ' the weights by number would put medium first.
            Dim r = IntegerType.Result(-4138)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
