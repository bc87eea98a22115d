' Reads and assigns an axis's MaximumScaleIsAuto flag, exposed to scripts as a Boolean. The
' exported resolver registers one action. That action's CanHandle accepts only when the previous
' chain element resolved to ExcelAxisType. Execute takes the write path when
' accessor.isSettingValue is set; it assigns the flag late-bound and keeps the axis as the
' element's result. Otherwise it reads the flag and wraps it as a BooleanType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MaximumScaleIsAutoResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act1 = New action_axis_maximumscaleisauto(ResolverActionAttributes.None)
        Me._actions.Add(act1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MaximumScaleIsAuto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.maximumscaleisauto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MaximumScaleIsAutoResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "maximumscaleisauto"
        End Get
    End Property

    Public Class action_axis_maximumscaleisauto
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action key is axis, the same key used by the MaximumScale action; the two
            ' actions are told apart by their resolver names.
            MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Subjects other than ExcelAxisType objects are declined before Execute runs.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr turns the Boolean into text, so True becomes "True", before
                ' ScriptUtils.UndoubleQuotes sees it. The late-bound setter then receives whatever
                ' that call returns.
                Dim z = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim x = accessor.prev.result.Obj
                x.MaximumScaleIsAuto = z
                ' The axis, not the flag, remains the result after a write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x = accessor.prev.result.Obj
                Dim y = x.MaximumScaleIsAuto
                ' BooleanType.Result wraps the flag exactly as the late-bound read returned it.
                accessor.result = BooleanType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
