' Exposes a hyperlink's ScreenTip text to scripts as a string element. A single action accepts a
' previous result typed as a hyperlink and either writes the late-bound ScreenTip member or reads
' it back.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common
Imports cyrevan.automator
Imports cyrevan.automator.common
Imports cyrevan.automator.excel
Imports Microsoft.Office.Interop

''' <summary>
''' MEF export under IElementResolver, the contract through which the resolver is discovered.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ScreenTipResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScreenTip"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only one subject type, so one action in InitializeMetadata covers it.
            Return ExcelHyperlinkType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result is the common string type, not an Excel-specific type.
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.screentip"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ScreenTipResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "screentip"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_hyperlink_screentip_cls As New action_hyperlink_screentip(Nothing)
        Me._actions.Add(action_hyperlink_screentip_cls)
    End Sub

    ''' <summary>
    ''' Accepts a step only when the previous result's TypeId equals ExcelHyperlinkType.Id.
    ''' </summary>
    Public Class action_hyperlink_screentip
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        Public Overloads Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                      ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overloads Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, _
                                                    ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Reads StrVal, not the untyped AnyVal used by enum-valued resolvers, then
                ' unquotes it before the late-bound assignment.
                Dim outValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj0 As Object = accessor.prev.result.Obj
                obj0.ScreenTip = outValue
                ' After a write the hyperlink object stays the result, so a chain continues from
                ' the hyperlink.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj0 As Object = accessor.prev.result.Obj
                Dim obj1 As Object = obj0.ScreenTip
                ' CStr turns the late-bound value into a String before StringType.Result wraps it,
                ' so the result type matches ResultTypeIds.
                accessor.result = cyrevan.script.common.StringType.Result(CStr(obj1))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
