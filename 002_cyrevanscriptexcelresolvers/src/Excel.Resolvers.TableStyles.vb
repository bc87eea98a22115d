' Moves from a workbook to its TableStyles collection. The resolver is exported through MEF and
' derives from AbstractExcelCollectionResolver. Its single action accepts a previous result only
' when the type id is the workbook id. It then reads TableStyles from that workbook and wraps the
' value as ExcelTableStylesType, which is the result type listed in ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel TableStyles resolver, subject type: ExcelWorkbookType, result type: ExcelTableStylesType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TableStylesResolver
    Inherits AbstractExcelCollectionResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' No parameters are declared, so this element resolves as a plain property read.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' TableStyles : no parameter:
        _actions.Add(New action_workbook_tablestyles(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TableStyles"
        End Get
    End Property

    ''' <summary>
    ''' TableStyles property: subject type is ExcelWorkbookType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    ''' <summary>
    ''' TableStyles property: result type is ExcelTableStylesType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelTableStylesType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tablestyles"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tablestyles"
        End Get
    End Property

    ' TableStyles action: workbook.tablestyles
    Public Class action_workbook_tablestyles
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelTableStylesType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Exact string comparison of type ids; any subject other than a workbook returns
            ' False.
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Like the other collection resolver, Execute has no assignment branch and ignores
            ' accessor.isSettingValue.
            Dim prev_result_obj = accessor.prev.result.Obj
            Dim result_obj = prev_result_obj.TableStyles
            accessor.result = ExcelTableStylesType.Result(result_obj)
            ' Setting resolved after result means the accessor is complete when this method
            ' returns it.
            accessor.resolved = True
            Return accessor.result
        End Function ' Execute
    End Class

End Class
