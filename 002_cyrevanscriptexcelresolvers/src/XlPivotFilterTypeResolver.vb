' Turns the name XlPivotFilterType, used on an Excel subject, into a result typed
' ExcelXlPivotFilterTypeType.Id, which the constant resolvers in this folder take as their
' subject. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one nested action. That action's CanHandle admits only parameterless access, and its Execute
' stores the typed result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class XlPivotFilterTypeResolver
    Inherits AbstractExcelResolver


    Public Sub New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        ' Registered with None, unlike the member resolvers, which register their actions as
        ' Constant.
        Dim _action_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(_action_noparam)
    End Sub

    ' XlPivotFilterType 
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject ExcelType.Id and the result ExcelXlPivotFilterTypeType.Id must stay in
            ' step with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPivotFilterTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument, as in XlPivotFilterType(1), makes the action decline.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim actionResult As Result = New Result()
            ' Only TypeId is set, so the result carries a type and no value; the member resolvers
            ' match on that type.
            actionResult.TypeId = ExcelXlPivotFilterTypeType.Id
            accessor.result = actionResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPivotFilterType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so callers can name this id without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpivotfiltertype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlpivotfiltertype"
        End Get
    End Property

End Class '/ XlPivotFilterTypeResolver
