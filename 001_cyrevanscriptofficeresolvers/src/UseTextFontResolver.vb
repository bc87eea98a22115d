' Reads and writes UseTextFont on a bullet format object from script. The exported resolver
' registers one action, tied to OfficeBulletFormat2Type by both its constructor and CanHandle.
' Execute chooses between writing and reading by accessor.isSettingValue. A read yields an
' OfficeMsoTriStateType result, while a write keeps the bullet format as the result so later steps
' act on the same object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class UseTextFontResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_bulletformat2_usetextfont(Nothing)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UseTextFont"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeBulletFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The tri-state result id agrees with the OfficeMsoTriStateType.Result call in the
            ' read branch.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.usetextfont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return UseTextFontResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "usetextfont"
        End Get
    End Property

    Public Class action_bulletformat2_usetextfont
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The action accepts only a previous step of bullet format type.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is read from AnyVal, unquoted by ScriptUtils.UndoubleQuotes
                ' and stored as a String. Late binding on the next-but-one line handles any
                ' further conversion.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prevObj As Object = accessor.prev.result.Obj
                prevObj.UseTextFont = v
                ' The result is reset to the subject, not the new value, so a chained step
                ' continues on the bullet format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj As Object = accessor.prev.result.Obj
                ' A read returns whatever UseTextFont holds, wrapped without checking as a
                ' tri-state result.
                Dim value As Object = prevObj.UseTextFont
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
