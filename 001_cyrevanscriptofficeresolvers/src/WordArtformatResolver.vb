' Exposes a "WordArtformat" member on Font2 objects as a read/write script step. The single action
' is picked when the previous result is typed OfficeFont2Type.Id. Reads come back wrapped as an
' MsoPresetTextEffect result, while writes assign the new value and pass the font result onward.
' Both paths mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class WordArtformatResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolver_action = New action_font2_wordartformat(ResolverActionAttributes.None)
        _actions.Add(resolver_action)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "WordArtformat"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' The result type here matches the wrapper used on the read path in Execute,
    ''' OfficeMsoPresetTextEffectType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoPresetTextEffectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.wordartformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "wordartformat"
        End Get
    End Property

    Public Class action_font2_wordartformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", _
                        attributes, _
                        OfficeFont2Type.Id, _
                        OfficeMsoPresetTextEffectType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                 resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute( _
            ByVal resolver As IElementResolver, _
            ByVal scope As Scope, _
            ByVal context As ElementContext, _
            ByVal accessor As ElementAccessor _
            ) As Object
            ' Writes take accessor.value.AnyVal rather than a typed value accessor such as
            ' IntegerVal. They pass it through ScriptUtils.UndoubleQuotes before assigning it to
            ' WordArtformat.
            If accessor.isSettingValue Then
                Dim setVal = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.WordArtformat = setVal
                ' After a write the font result is handed back unchanged, so the chain continues
                ' on the Font2 object rather than on the value just assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim retVal = obj.WordArtformat
                ' Reads wrap the raw member value so later steps treat it as an
                ' OfficeMsoPresetTextEffectType result, which is the id ResultTypeIds advertises.
                accessor.result = OfficeMsoPresetTextEffectType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
