' Exposes the LocationOfComponents property as a string for two subject types, default web options
' and web options. InitializeMetadata registers one action per type, and SubjectTypeIds joins the
' two ids with a comma in that same order. The engine calls CanHandle to pick the action whose
' type id matches the previous result. Execute then either assigns the converted string to the
' property or reads it into a StringType result. The two actions differ only in the subject type
' id they accept and the key they pass to the base constructor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class LocationOfComponentsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are built with Nothing attributes; the key passed to the base constructor,
        ' defaultweboptions or weboptions, tells them apart.
        Dim actionDefaultweboptions = New action_defaultweboptions_locationofcomponents(Nothing)
        _actions.Add(actionDefaultweboptions)
        Dim actionWeboptions = New action_weboptions_locationofcomponents(Nothing)
        _actions.Add(actionWeboptions)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            return "LocationOfComponents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDefaultWebOptionsType.Id + "," + ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            return "excel.locationofcomponents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            return Id
        End Get
    End Property

    
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            return "locationofcomponents"
        End Get
    End Property

    
    Class action_defaultweboptions_locationofcomponents
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            ' The comparison is an exact id match, so a web-options subject does not match here
            ' and falls to the second action.
            If (accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' The string comes from StrVal and goes through ScriptUtils.UndoubleQuotes before
                ' it is assigned.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim apply = accessor.prev.result.Obj
                apply.LocationOfComponents = str

                ' A write yields the subject object, so the accessor's result remains a
                ' web-options value rather than a string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                Dim value = apply.LocationOfComponents


                ' A read wraps the property value with StringType.Result, matching the resolver's
                ' declared ResultTypeIds.
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

    Class action_weboptions_locationofcomponents
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As boolean
            If (accessor.prev.result.TypeId = ExcelWebOptionsType.Id) Then
                Return True
            Else
                return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As object
            If (accessor.isSettingValue) Then
                ' Applies the same StrVal-then-UndoubleQuotes conversion as the
                ' default-web-options action, here to a web-options subject.
                Dim str As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim apply = accessor.prev.result.Obj
                apply.LocationOfComponents = str

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim apply = accessor.prev.result.Obj
                ' Reading leaves the subject untouched; the accessor result becomes the
                ' string-typed value.
                Dim value = apply.LocationOfComponents


                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    
    End Class

End Class
