' Lets a script call the LoadSettings method of an XML data binding object with one Url argument.
' InitializeMetadata builds the single action, attaches its string-typed Url parameter and only
' then registers it, so the parameter list is complete before the engine sees the action. At run
' time CanHandle admits the step only when the previous result carries the XML data binding type
' id. Execute then invokes the method and yields an empty-typed result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LoadSettingsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actionXmldatabinding = New action_xmldatabinding_loadsettings(Nothing)
        Dim paramUrl = New ElementResolverParameter("Url",StringType.Id,False)
        actionXmldatabinding.Add(paramUrl)
        _actions.Add(actionXmldatabinding)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            return "LoadSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlDataBindingType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            return "excel.loadsettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            return Id
        End Get
    End Property

    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "loadsettings"
        End Get
    End Property

    
    Class action_xmldatabinding_loadsettings
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("xmldatabinding", attributes, ExcelXmlDataBindingType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelXmlDataBindingType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            ' Declared As Object, so LoadSettings is looked up at run time on whatever object the
            ' previous step produced.
            Dim apply As Object = accessor.prev.result.Obj
            ' param1 is turned into a value by ParseAccessorParam before the call; the raw
            ' accessor parameter is never passed through.
            Dim url As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            apply.LoadSettings(url)
            ' There is no assignment branch: the step always calls the method and returns
            ' EmptyType's result, whatever isSettingValue holds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    
    End Class

End Class
