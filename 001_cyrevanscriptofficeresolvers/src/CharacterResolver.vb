' Exposes a "Character" member on Office BulletFormat2 values, exported through MEF as an
' IElementResolver. InitializeMetadata registers one action. CanHandle accepts a preceding result
' only when it carries the BulletFormat2 type id. Execute either assigns a value taken from the
' script's integer form, or reads Character and wraps it as an IntegerType result. In the
' assignment case the bullet format object itself becomes the result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class CharacterResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action, so BulletFormat2 is the only subject type, which is what
        ' SubjectTypeIds reports.
        Dim action1 As New action_bulletformat2_character(ResolverActionAttributes.None)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Character"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeBulletFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' IntegerType is declared as the result, matching the id given to the action's base
            ' constructor and the wrapper used when reading.
            Return IntegerType.Id

        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.character"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "character"
        End Get
    End Property

    Public Class action_bulletformat2_character
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("bulletformat2", _
                        attributes, _
                        OfficeBulletFormat2Type.Id, _
                        IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The gate compares the previous result's TypeId with the BulletFormat2 id and accepts
            ' nothing else.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is taken as an integer through IntegerVal and turned into its
                ' decimal text by CStr; for example, 42 becomes "42". That text passes through
                ' UndoubleQuotes and is then assigned to Character.
                Dim v As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                With accessor.prev.result.Obj
                    .Character = v
                End With
                ' After assignment the bullet format object is returned, not the number, so the
                ' chain stays on that object.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                With accessor.prev.result.Obj
                    Dim v As Object = .Character
                    ' On read, the raw property value goes to IntegerType.Result without any CStr
                    ' or CInt step.
                    accessor.result = IntegerType.Result(v)
                    accessor.resolved = True
                End With

            End If

            Return accessor.result
        End Function

    End Class
End Class
