' Exposes Smallcaps on Office Font2 values as a member that can be both read and assigned, with a
' tri-state result type. The one registered action accepts only a preceding Font2 result.
' Assignment takes the script value in its untyped form, passes it through
' ScriptUtils.UndoubleQuotes and writes it to the object, leaving the font as the result. A read
' wraps the current value with OfficeMsoTriStateType.Result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SmallcapsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim font2_smallcaps As New action_font2_smallcaps(0)
        _actions.Add(font2_smallcaps)

    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Smallcaps"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.smallcaps"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "smallcaps"
        End Get
    End Property
    Public Class action_font2_smallcaps

        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub
        ''' <summary>
        ''' The same Font2 type check as the Size action, so both members apply to the same
        ''' subjects.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            '检查返回结果是不是对象类型成员
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is used here instead of StrVal or DoubleVal, and the value goes through
                ' ScriptUtils.UndoubleQuotes before assignment.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.Smallcaps = value
                ' The Font2 subject stays as the result after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Smallcaps
                ' The read value is wrapped as an OfficeMsoTriStateType result, which matches
                ' ResultTypeIds, rather than as a plain number or string.
                accessor.result = OfficeMsoTriStateType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
