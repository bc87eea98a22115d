' Resolves the Picture member of an Excel header or footer for the script engine. Its one action
' accepts a previous result whose type id is the header/footer type. It reads Picture from the
' underlying object through late binding and wraps the value with ExcelGraphicType.Result, so the
' script receives a graphic-typed element rather than a picture-typed one.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class PictureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

#Region "actions"

        ' HeaderFooter.Picture
        Dim action_headerfooter_picture As New action_headerfooter_picture(0)
        _actions.Add(action_headerfooter_picture)

#End Region ' actions

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Picture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelHeaderFooterType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is the graphic type, not a picture type, matching the id passed to the
            ' action's base constructor.
            Return ExcelGraphicType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.picture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "picture"
        End Get
    End Property

#Region "actions"

    Public Class action_headerfooter_picture
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("headerfooter", attributes, ExcelHeaderFooterType.Id, ExcelGraphicType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a header/footer subject is accepted, and any other previous result type leaves
            ' this action unused.
            If accessor.prev.result.TypeId = ExcelHeaderFooterType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Picture is read through late binding on the plain Object, so a missing member shows
            ' up only at run time.
            Dim headerfooter As Object = accessor.prev.result.Obj
            ' params, actions
            Dim pv As Object = headerfooter.Picture
            ' mapping
            accessor.result = ExcelGraphicType.Result(pv)
            ' Result is stored before the accessor is flagged resolved, so a failed read leaves
            ' both untouched.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region ' actions

End Class
