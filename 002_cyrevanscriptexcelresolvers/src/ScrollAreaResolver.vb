' Exposes a worksheet's ScrollArea to scripts as a string property that can be read or assigned.
' The class is exported through MEF as an IElementResolver and registers a single action in
' InitializeMetadata. That action is chosen when CanHandle sees that the preceding step in the
' script chain resolved to a worksheet. Execute then reads or writes ScrollArea on the object held
' by that preceding result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.uia.office

<Export(GetType(IElementResolver))>
Public Class ScrollAreaResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action passes its name "worksheet", the attributes, the worksheet subject type and
        ' the string result type to the base constructor, in that order.
        _actions.Add(New action_worksheet_scrollarea(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ScrollArea"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scrollarea"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "scrollarea"
        End Get
    End Property

#Region "actions"
    Class action_worksheet_scrollarea
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, StringType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                ' The property is reached through Obj without a cast, so whatever object that
                ' result holds must expose ScrollArea at run time.
                Dim obj = accessor.prev.result.Obj ' should be Worksheet object
                obj.ScrollArea = value
                ' After a write, the result is the worksheet itself rather than the new string, so
                ' further members can chain off the same worksheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj ' should be Worksheet object
                Dim result = obj.ScrollArea
                ' A read wraps whatever ScrollArea returns in a string result. Both branches mark
                ' the accessor resolved and return the same object they store in accessor.result.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class
