' Adds a "BottomMargin" step for page-setup results through a single action that both reads and
' assigns. CanHandle compares the previous result's type id with the page-setup id. Execute either
' reads the margin by late binding and wraps it as a DoubleType result, or writes a Double to it
' and keeps the page setup as the result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Published through the MEF Export attribute under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BottomMarginResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers the one action; unlike the collection resolvers in this group, this class inherits
    ''' AbstractExcelResolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_bottommargin(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BottomMargin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type DoubleType matches the read branch only, because the write
            ' branch returns the page-setup result.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.bottommargin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bottommargin"
        End Get
    End Property

    Public Class action_pagesetup_bottommargin
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' After an assignment the result is the page setup itself, so a chain continues on
            ' it. The value is read with DoubleVal, and that Double reaches the late-bound
            ' BottomMargin setter.
            If accessor.isSettingValue Then
                Dim value As Double = accessor.value.DoubleVal
                Dim prev As Object = accessor.prev.result.Obj
                prev.BottomMargin = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev As Object = accessor.prev.result.Obj
                ' Bound by name at run time on the Object held in Obj.
                Dim result As Object = prev.BottomMargin
                ' The raw value is handed to DoubleType.Result as Object, with no conversion
                ' before wrapping.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
