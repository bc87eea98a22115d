' Lets scripts read or assign the FirstPageNumber property of a page-setup object, exported
' through MEF as an IElementResolver. InitializeMetadata registers a single action with no
' parameters. Its CanHandle accepts only accessors whose previous result carries the page-setup
' type id. Its Execute branches on whether the accessor is assigning a value: a read wraps the
' property as an integer result, and a write leaves the page-setup result in place so a chain can
' continue from it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FirstPageNumberResolver : Inherits AbstractExcelResolver
#Region " ============================== Action Classes ============================== "
    Public Class action_pagesetup_firstpagenumber
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, Excel.ExcelPageSetupType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = Excel.ExcelPageSetupType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment the value is taken in its integer form, passed through
                ' UndoubleQuotes and held as a String, and the late-bound set below leaves any
                ' conversion to the property's own type to run time.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim x As Object = accessor.prev.result.Obj
                x.FirstPageNumber = v
                ' After a set, the result is the subject itself rather than the assigned number,
                ' so whatever follows in the chain still works on the page setup.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim x As Object = accessor.prev.result.Obj
                Dim _r As Object = x.FirstPageNumber
                ' The late-bound value arrives typed Object, and IntegerType.Result gives it the
                ' integer type id that ResultTypeIds advertises.
                accessor.result = IntegerType.Result(_r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region
    Protected Overrides Sub InitializeMetadata()
        ' The action gets Nothing for its attributes and no parameters, because both reading and
        ' writing go through the same argument-less property.
        Dim a0 As New action_pagesetup_firstpagenumber(Nothing)
        _actions.Add(a0)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FirstPageNumber"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return Excel.ExcelPageSetupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.firstpagenumber"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' The shared Id is reported as this resolver's TypeId.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "firstpagenumber"
        End Get
    End Property
End Class
