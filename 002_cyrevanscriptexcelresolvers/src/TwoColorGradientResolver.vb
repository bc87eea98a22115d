' Applies a two-color gradient to a fill-format object from script. Its action targets the
' fill-format type rather than the worksheet-function type. It takes a gradient style and an
' integer variant and calls TwoColorGradient on the previous object for its effect. Nothing is
' handed back to the script: the result is the empty type, as ResultTypeIds declares.
Imports System.ComponentModel.Composition
Imports System.ComponentModel
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TwoColorGradientResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Style uses the Office gradient-style type id and Variant uses the integer type id. Execute
    ''' reads them as param1 and param2, in that order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_fillformat_twocolorgradient(ResolverActionAttributes.None)
        Dim p_Style As New ElementResolverParameter("Style", OfficeMsoGradientStyleType.Id, False)
        a1.Add(p_Style)
        Dim p_Variant As New ElementResolverParameter("Variant", IntegerType.Id, False)
        a1.Add(p_Variant)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TwoColorGradient"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.twocolorgradient"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "twocolorgradient"
        End Get
    End Property
    Public Class action_fillformat_twocolorgradient
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the action under the fillformat category with the fill-format subject id
            ' and the empty result id.
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only elements that follow a fill-format result, so the same call after any other
        ''' type returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Both parameters are parsed and passed on every call; there is no branch for a shorter
        ''' argument list.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj()
            Dim param_Style As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_Variant As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            obj.TwoColorGradient(param_Style, param_Variant)
            ' Any return value of TwoColorGradient is discarded, and EmptyType.Result() marks the
            ' element as producing no value while resolved is still set.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
