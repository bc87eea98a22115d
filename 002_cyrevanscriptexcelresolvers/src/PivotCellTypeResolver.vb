' Reads the kind of a pivot cell and returns it as the XlPivotCellType script type. It chains
' after the pivot-cell resolver. Its one action accepts a previous result typed as a pivot cell,
' reads PivotCellType late-bound and wraps the value with ExcelXlPivotCellTypeType. The setting
' flag is ignored, so the action only reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PivotCellTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_pivotcell_pivotcelltype(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotCellType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotCellType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPivotCellTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotcelltype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotcelltype"
        End Get
    End Property

    Public Class action_pivotcell_pivotcelltype
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            ' The subject id is the pivot-cell type produced by PivotCellResolver, which is what
            ' links the two resolvers in one chain.
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelXlPivotCellTypeType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj1 As Object = accessor.prev.result.Obj
            Dim val As Object = obj1.PivotCellType
            ' The raw value is read as Object and handed to the wrapper as is, with no conversion
            ' in this method.
            accessor.result = ExcelXlPivotCellTypeType.Result( val )
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
