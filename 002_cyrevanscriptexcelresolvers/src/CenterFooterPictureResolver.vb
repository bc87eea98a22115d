' Gives scripts read access to CenterFooterPicture on values typed ExcelPageSetupType, returning
' it as an ExcelGraphicType result so later steps can continue from the graphic. The exported
' resolver registers one action. The engine asks that action's CanHandle about the previous step
' and then calls Execute, which reads the member by late binding on the wrapped object. Execute
' has no isSettingValue branch, so it performs the read on every call.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CenterFooterPictureResolver
Inherits AbstractExcelResolver


    ''' <summary>
    ''' Only one action; its subject and result ids repeat SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pagesetup_centerfooterpicture As New action_pagesetup_centerfooterpicture(ResolverActionAttributes.None)
        _actions.Add(action_pagesetup_centerfooterpicture)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CenterFooterPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelGraphicType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.centerfooterpicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CenterFooterPictureResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "centerfooterpicture"
        End Get
    End Property

    Public Class action_pagesetup_centerfooterpicture
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelGraphicType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines every previous result that is not typed ExcelPageSetupType.
            If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' The graphic object is wrapped as ExcelGraphicType, and resolved is set so the
            ' accessor counts as handled.
            Dim retVal As Object = subject.CenterFooterPicture
            accessor.result = ExcelGraphicType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
