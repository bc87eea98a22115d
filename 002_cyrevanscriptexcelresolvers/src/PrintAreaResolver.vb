' Reads or writes the PrintArea property of an Excel page-setup object from script, through one
' action on a MEF-exported resolver. CanHandle admits a step whose previous result has the
' page-setup type id. Execute then either assigns a string to PrintArea or reads it back as a
' string result, depending on whether the accessor is setting a value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export makes the class discoverable by a MEF container under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class PrintAreaResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_printarea(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PrintArea"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.printarea"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String

        Get
            Return "printarea"
        End Get
    End Property

    Public Class action_pagesetup_printarea
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These type ids mirror SubjectTypeIds and ResultTypeIds of the outer class and must
            ' be kept in step with them.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only the previous result's type id decides; the other arguments are not consulted.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The string value from the script is passed through ScriptUtils.UndoubleQuotes
                ' before it is assigned.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim pagesetup = accessor.prev.result.Obj
                pagesetup.PrintArea = val
                ' After a write, the step's result stays the previous page-setup result rather
                ' than the assigned value, so a following step still works on the same page setup.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim pagesetup = accessor.prev.result.Obj
                Dim result As Object = pagesetup.PrintArea

                ' The property value is held as Object and wrapped by StringType.Result as this
                ' step's result.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
