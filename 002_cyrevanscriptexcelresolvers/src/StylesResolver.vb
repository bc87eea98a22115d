' Exposes a Styles member on a workbook, returning its style collection as an Excel styles value.
' The single registered action accepts a step only when the previous result is a workbook. This
' class derives from AbstractExcelCollectionResolver, not from the plain AbstractExcelResolver
' used by the other resolvers here. Like them, it is published to MEF under IElementResolver.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class StylesResolver : Inherits AbstractExcelCollectionResolver


#Region "help functions"
#End Region


#Region "IElementResolver Implementation"

    Protected Overrides Sub InitializeMetadata() 
        
        ' action workbook
        Dim action_workbook As New action_workbook_styles(ResolverActionAttributes.None)
        _actions.Add(action_workbook)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Styles"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelStylesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.styles"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "styles"
        End Get
    End Property

#Region "Actions"

    Public Class action_workbook_styles : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelStylesType.Id)
        End Sub

        ''' <summary>
        ''' Filters on the previous result's type id; for any other subject this action does not
        ''' apply.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' There is no separate set path. The workbook's Styles collection is always read and
        ''' returned wrapped as ExcelStylesType, so the next step in the chain works on the
        ''' collection rather than on the workbook.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim workbook = accessor.prev.result.Obj
            Dim obj = workbook.Styles

            accessor.result = ExcelStylesType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function




    End Class


#End Region 'Actions

#End Region


End Class
