' Reads or writes the PrintHeadings property of an Excel page-setup object from script, through
' one action on a MEF-exported resolver. CanHandle admits a step whose previous result has the
' page-setup type id. Execute either assigns the script's boolean value to PrintHeadings, or reads
' it back as a boolean result, depending on whether the accessor is setting a value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export makes the resolver discoverable through MEF as an IElementResolver.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PrintHeadingsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_printheadings(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintHeadings"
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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.printheadings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String

        Get
            Return "printheadings"
        End Get
    End Property

    Public Class action_pagesetup_printheadings
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The page-setup subject and boolean result ids mirror SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only the previous result's type id decides whether this action applies.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is read through BooleanVal, passed through UndoubleQuotes and held as
                ' a String before assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim pagesetup = accessor.prev.result.Obj
                pagesetup.PrintHeadings = val
                ' A write keeps the previous page-setup result as this step's result, so a
                ' following step still operates on the page setup.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim pagesetup = accessor.prev.result.Obj
                Dim result As Object = pagesetup.PrintHeadings

                ' A read wraps the property value with BooleanType.Result.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
