' Reads or writes the OddAndEvenPagesHeaderFooter flag of an Excel page setup object from script.
' The resolver is exported as an IElementResolver, and InitializeMetadata registers one action
' tied to page setup subjects and Boolean results. CanHandle accepts a step only when the previous
' result is a page setup. Execute branches on isSettingValue: a set assigns the accessor's value
' to the property and leaves the page setup as the result, while a get wraps the property's
' current value as a Boolean result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.java

Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class OddAndEvenPagesHeaderFooterResolver
    Inherits AbstractExcelResolver

    Class action_pagesetup_oddandevenpagesheaderfooter
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only a page setup result is accepted; an application or worksheet result returns
            ' False here.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                       ByVal context As ElementContext, _
                                       ByVal accessor As ElementAccessor) As Object
            ' One action serves both reading and assigning, so the accessor's isSettingValue flag
            ' is the only thing that separates the two paths.
            If accessor.isSettingValue Then
                'setter
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                ' BooleanVal is run through UndoubleQuotes and kept in a String, so it is that
                ' String, not a Boolean, that the late-bound assignment passes.
                Dim subjectObj As Object = accessor.prev.result.Obj
                subjectObj.OddAndEvenPagesHeaderFooter = val
                ' The set path returns the page setup result itself, not the new flag value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subjectObj As Object = accessor.prev.result.Obj
                Dim resultObj As Object = subjectObj.OddAndEvenPagesHeaderFooter
                ' The late-bound property value is wrapped by BooleanType.Result without any
                ' conversion in this code.
                accessor.result = BooleanType.Result(resultObj)
                accessor.resolved = True
            End If
            
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are Nothing and no parameters are declared; the value to assign comes from
        ' accessor.value.
        Dim a As New action_pagesetup_oddandevenpagesheaderfooter(Nothing)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "OddAndEvenPagesHeaderFooter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.oddandevenpagesheaderfooter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return OddAndEvenPagesHeaderFooterResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "oddandevenpagesheaderfooter"
        End Get
    End Property

End Class
