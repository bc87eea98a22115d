' Resolves the zero-argument XlChartGallery element on an Excel subject into a Result whose only
' content is the ExcelXlChartGalleryType id. InitializeMetadata registers one action. Its
' CanHandle accepts an accessor only when it has no parameters. Its Execute builds the Result,
' stores it on the accessor and flags it resolved. The result's type id is the subject type that
' the xlBuiltIn and xlUserDefined resolvers declare, so those constants are reached through it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver without
''' explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlChartGalleryResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is flagged None, unlike the Constant flag passed by the resolvers that take
        ' this result as their subject.
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartGallery"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlChartGalleryType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlchartgallery"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlchartgallery"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlChartGalleryType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim primary = New Result
            primary.TypeId = ExcelXlChartGalleryType.Id
            accessor.result = primary
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
