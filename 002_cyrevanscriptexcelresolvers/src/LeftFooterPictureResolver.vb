' Exposes a page setup's LeftFooterPicture property to the script engine as a graphic element. The
' class is exported through MEF as an IElementResolver and adds a single action to _actions when
' its metadata is initialised. That action accepts an access only when the previous result is
' typed as a page setup. It then reads the property late-bound from the wrapped object and stores
' the graphic-wrapped value on the accessor. The property can only be read here: Execute has no
' branch for setting a value.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class LeftFooterPictureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_leftfooterpicture(0)
        _actions.Add(action)
    End Sub

    Public Class action_pagesetup_leftfooterpicture
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject id and result id given here are the same pair that SubjectTypeIds and
            ' ResultTypeIds report for the whole resolver.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelGraphicType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The decision rests only on the previous result's type id. The name being accessed is
            ' not compared.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound read on Object, so a wrapped object that lacks this member raises an
            ' error at run time.
            Dim prop As Object = obj.LeftFooterPicture
            accessor.result = ExcelGraphicType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LeftFooterPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelGraphicType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.leftfooterpicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "leftfooterpicture"
        End Get
    End Property
End Class
