' Lets scripts read and write the TargetBrowser property of Excel web-options objects, exported
' via MEF as an IElementResolver. Two actions are registered, one for default web-options objects
' and one for web-options objects. Each accepts a step only when the previous result carries its
' own subject type id. Both follow the same pattern. When the accessor is assigning a value, the
' quoted script text is unwrapped and written to the object, and the step's result stays the
' options object. Otherwise the property is read and wrapped as an Office target-browser result.
Imports System.Runtime.InteropServices
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TargetBrowserResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Neither action declares parameters; both are added to the inherited _actions collection,
    ''' default web options first.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolveraction_defaultweboptions_targetbrowser As action_defaultweboptions_targetbrowser
		resolveraction_defaultweboptions_targetbrowser = New action_defaultweboptions_targetbrowser(0)
		_actions.Add(resolveraction_defaultweboptions_targetbrowser)


        Dim resolveraction_weboptions_targetbrowser As action_weboptions_targetbrowser
		resolveraction_weboptions_targetbrowser = New action_weboptions_targetbrowser(0)
		_actions.Add(resolveraction_weboptions_targetbrowser)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "TargetBrowser"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list naming both subject types, one for each registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDefaultWebOptionsType.Id _
            + "," _
            + ExcelWebOptionsType.Id _
            + ""
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTargetBrowserType.Id _
            + ""
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.targetbrowser"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "targetbrowser"
        End Get
    End Property
  
    Public Class action_defaultweboptions_targetbrowser
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered under the name defaultweboptions, with the default web-options type as
            ' subject and the target-browser type as result.
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, OfficeMsoTargetBrowserType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The assigned value arrives as script text, so UndoubleQuotes removes its
                ' surrounding double quotes before the string is written to the property.
                Dim value As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim ret = accessor.prev.result.Obj
                ret.TargetBrowser = value
                ' After a write, the result is the same options object as before rather than the
                ' new property value, so a chain can continue on that object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim ret = accessor.prev.result.Obj
                Dim result = ret.TargetBrowser
                ' Reads wrap the raw property value as a target-browser result, matching
                ' ResultTypeIds.
                accessor.result = OfficeMsoTargetBrowserType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_weboptions_targetbrowser
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, OfficeMsoTargetBrowserType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Boolean
            ' Same logic as the default web-options action; it differs only in the subject type it
            ' accepts and passes to its base constructor.
            If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                             ByVal scope As Scope, ByVal context As ElementContext, _
                                             ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim value As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim ret = accessor.prev.result.Obj
                ret.TargetBrowser = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim ret = accessor.prev.result.Obj
                Dim result = ret.TargetBrowser
                accessor.result = OfficeMsoTargetBrowserType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
