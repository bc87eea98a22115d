' Exposes the ScreenSize setting of Excel's default web options and of per-workbook web options to
' scripts, reading and writing it through late binding. The resolver lists both subject ids and
' the Office screen size result id. InitializeMetadata registers one action per subject. An action
' claims a step only when the previous result has its own type id. It then either assigns the
' unquoted incoming value to ScreenSize and keeps the owner object as the result, or reads
' ScreenSize and wraps it as an OfficeMsoScreenSizeType result.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.automator
Imports cyrevan.automator.common
Imports cyrevan.automator.excel
Imports Microsoft.Office.Interop

''' <summary>
''' MEF export under IElementResolver lets a container discover this resolver through that contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ScreenSizeResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScreenSize"
        End Get
    End Property

    ''' <summary>
    ''' Two ids joined by one comma; each has a matching action in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelDefaultWebOptionsType.Id + "," + _
                   ExcelWebOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result id comes from the office script namespace, not the excel one, and both
            ' actions use it when wrapping a value they read.
            Return cyrevan.script.office.OfficeMsoScreenSizeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.screensize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ScreenSizeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "screensize"
        End Get
    End Property

    ''' <summary>
    ''' Registers exactly two actions with Nothing attributes; their CanHandle checks never match
    ''' the same previous type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_defaultweboptions_screensize_cls As New action_defaultweboptions_screensize(Nothing)
        Me._actions.Add(action_defaultweboptions_screensize_cls)
        Dim action_weboptions_screensize_cls As New action_weboptions_screensize(Nothing)
        Me._actions.Add(action_weboptions_screensize_cls)
    End Sub

    ''' <summary>
    ''' Handles ScreenSize on the application-wide default web options object.
    ''' </summary>
    Public Class action_defaultweboptions_screensize
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("defaultweboptions", attributes, ExcelDefaultWebOptionsType.Id, cyrevan.script.office.OfficeMsoScreenSizeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, a previous result typed ExcelWebOptionsType.Id returns False here and
            ' is taken by action_weboptions_screensize instead.
            If accessor.prev.result.TypeId = ExcelDefaultWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The untyped AnyVal is unquoted into a String; conversion to the member's type
                ' happens at the late-bound set.
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                ' Bound at run time because obj0 is declared as Object; a missing ScreenSize
                ' member raises an error only here.
                obj0.ScreenSize = outValue
                ' Keeps the web options object as the result so that a chained step continues from
                ' it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScreenSize
                accessor.result = cyrevan.script.office.OfficeMsoScreenSizeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same behaviour as the default web options action, for the ExcelWebOptionsType subject.
    ''' </summary>
    Public Class action_weboptions_screensize
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, cyrevan.script.office.OfficeMsoScreenSizeType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScreenSize = outValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScreenSize
                ' Wraps the raw ScreenSize value under the Office screen size type declared in
                ' ResultTypeIds.
                accessor.result = cyrevan.script.office.OfficeMsoScreenSizeType.Result(obj1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
