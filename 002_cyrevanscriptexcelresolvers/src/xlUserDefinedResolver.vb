' Supplies xlUserDefined as an integer constant on an XlChartGallery result, the second constant
' under that subject alongside xlBuiltIn. The single Constant-flagged action maps
' ExcelXlChartGalleryType to IntegerType. It accepts only parameterless accesses and resolves them
' to 22. The subject type is the one XlChartGalleryResolver stamps on its Result, so a script
' reaches this constant through XlChartGallery.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export registers the class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlUserDefinedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlUserDefined"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartGalleryType.Id
        End Get
    End Property

    ''' <summary>
    ''' The id sits under excel.xlchartgallery rather than excel.xlchartitem because the subject
    ''' type is the gallery.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartgallery.xluserdefined"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartGalleryType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any parameter on the access makes the action decline it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True

            Return False
        End Function

        ''' <summary>
        ''' The constant 22 is wrapped by IntegerType.Result and assigned to accessor.result before
        ''' resolved is set, and then that object is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(22)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
