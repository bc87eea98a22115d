' Exposes a resolver that takes an Excel data bar from the previous resolution step and yields its
' MinPoint wrapped as a condition value. The outer class supplies the identity, type ids and image
' key, and registers one nested action while initializing metadata. The action's CanHandle checks
' the previous result's type id before Execute reads the member.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF export lets composition discover this class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MinPointResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_databar_minpoint As New action_databar_minpoint(0)
        _actions.Add(action_databar_minpoint)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MinPoint"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDatabarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelConditionValueType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.minpoint"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "minpoint"
        End Get
    End Property

    Public Class action_databar_minpoint
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, ExcelConditionValueType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as a data bar is accepted, matching the subject type
            ' passed to the base constructor.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim databar As Object = accessor.prev.result.Obj
            ' Late-bound access on Object, so it fails at run time if the underlying object has no
            ' MinPoint member.
            Dim minpoint As Object = databar.MinPoint
            accessor.result = ExcelConditionValueType.Result(minpoint)
            ' The result is stored before the accessor is marked resolved, and the same wrapped
            ' value is returned.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class
End Class
