' Provides read and write access to a font's NameComplexScript from scripts, for subjects whose
' previous result carries the font2 type id. The one nested action uses accessor.isSettingValue to
' decide whether to assign or read. InitializeMetadata adds that action to _actions with no
' declared parameters. Name, SubjectTypeIds, ResultTypeIds, Id, TypeId and ImageKeys identify the
' resolver and its string result type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class NameComplexScriptResolver
    Inherits AbstractOfficeResolver
   
    Public Class action_font2_namecomplexscript
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, StringType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeFont2Type.id) Then
                Return True
            End If
            Return False
        End Function
    
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue()) Then
                ' Assignment path: the incoming StrVal goes through UndoubleQuotes, so the
                ' script's quote characters are not stored in the font name.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.NameComplexScript = value
                ' Returning the previous result unchanged keeps the chain on the font object after
                ' a set, rather than switching it to the string value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.NameComplexScript
                ' Read path: the raw property value goes through CStr and is wrapped as a
                ' StringType result, matching the declared result type id.
                accessor.result = StringType.Result(CStr(result))
                accessor.resolved = True                      
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action_font2_namecomplexscript_0 = New action_font2_namecomplexscript(ResolverActionAttributes.None)
        _actions.Add(action_font2_namecomplexscript_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "NameComplexScript"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.namecomplexscript"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "namecomplexscript"
        End Get
    End Property
End Class
