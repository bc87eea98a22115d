' Exposes a CharacterType element for Excel phonetic objects to the script engine, exported
' through MEF as an IElementResolver. InitializeMetadata registers two actions, one for each
' subject type. Each action's CanHandle accepts only a previous result of its own type id. Each
' action either writes the value being assigned into the object's CharacterType member or reads
' that member and wraps it as an integer result, and both paths mark the accessor resolved.
' SubjectTypeIds lists, comma-separated, the same two type ids that the actions test for.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common
Imports cyrevan.script

<Export(GetType(IElementResolver))> _
Public Class CharacterTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per subject type. Keep this list in step with SubjectTypeIds, which
    ''' joins exactly these two type ids.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim a = New action_phonetic_charactertype(0)
        _actions.Add(a)

        Dim b = New action_phonetics_charactertype(0)
        _actions.Add(b)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CharacterType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPhoneticType.Id & "," & ExcelPhoneticsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.charactertype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "charactertype"
        End Get
    End Property

    '////////////////////////////////////////////////////////////////////////

    Public Class action_phonetic_charactertype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the previous result carries the singular phonetic type id. A
        ''' result of the plural phonetics type fails here and is matched by
        ''' action_phonetics_charactertype instead.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the integer form of the value is passed through UndoubleQuotes and
            ' held as a string before it is written to CharacterType. The previous result is then
            ' handed on unchanged, so the chain stays on the same phonetic object.
            If accessor.isSettingValue Then
                Dim cval As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .CharacterType = cval
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    ' On read, the current CharacterType is wrapped with IntegerType.Result, which
                    ' matches the declared ResultTypeIds.
                    Dim val = .CharacterType
                    accessor.result = IntegerType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_phonetics_charactertype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same behaviour as the singular action, but this one accepts only the phonetics type id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPhoneticsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim cval As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .CharacterType = cval
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val = .CharacterType
                    accessor.result = IntegerType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
