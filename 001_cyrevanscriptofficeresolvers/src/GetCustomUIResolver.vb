' Lets a script take a ribbon-extensibility value from the previous chain step and ask it for
' custom UI text by ribbon id, returning that text as a string. The class is exported for
' discovery as an IElementResolver. Its metadata registers one action taking one string parameter.
' CanHandle accepts the action only when the previous result carries the ribbon-extensibility type
' id. Execute then calls GetCustomUI on that result's object and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetCustomUIResolver
    Inherits AbstractOfficeResolver
    Public Class action_iribbonextensibility_getcustomui
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id passed here is StringType.Id, which ResultTypeIds also reports.
            MyBase.New("iribbonextensibility", attributes, OfficeIRibbonExtensibilityType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeIRibbonExtensibilityType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim objIRibbonExtensibility = accessor.prev.result.Obj
            Dim _RibbonID = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim obj = objIRibbonExtensibility.GetCustomUI(_RibbonID)
            ' CStr turns the returned value into a String before wrapping, so the stored result
            ' agrees with the declared string result type.
            accessor.result = StringType.Result(CStr(obj))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_iribbonextensibility_getcustomui(ResolverActionAttributes.None)
        ' Being the only parameter added, RibbonID is what Execute reads as param1.
        Dim param1 As New ElementResolverParameter("RibbonID", StringType.Id, False)
        action1.Add(param1)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetCustomUI"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeIRibbonExtensibilityType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Being shared, Id can be used without an instance, and TypeId simply echoes it.
            Return "office.getcustomui"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getcustomui"
        End Get
    End Property

End Class
