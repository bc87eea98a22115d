' Gives scripts read and write access to the Excel application's ReplaceFormat property, the cell
' format used as the replacement criteria in replace operations. InitializeMetadata registers one
' action, which CanHandle admits only when the preceding result is typed as an Excel application.
' Execute chooses between assigning and reading by isSettingValue and reaches the property through
' late binding in both branches.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ReplaceFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_replaceformat(ResolverActionAttributes.ReadWrite))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ReplaceFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelCellFormatType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.replaceformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "replaceformat"
        End Get
    End Property

#Region " actions "

    Public Class action_application_replaceformat
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the application as the subject and the cell-format type as the result,
            ' matching SubjectTypeIds and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelCellFormatType.Id)
        End Sub
        ''' <summary>
        ''' CanHandle looks only at the type id of the previous result; parameters and whether a
        ''' value is being set play no part.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            With accessor
                If .prev.result.TypeId = ExcelApplicationType.Id Then Return True
                Return False
            End With
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor
                If .isSettingValue Then
                    ' The value, a cell format, is handed to the late-bound property as it is.
                    Dim value As Object = .value.AnyVal
                    Dim app As Object = .prev.result.Obj
                    app.ReplaceFormat = value
                    ' After assigning, the application result is handed on unchanged instead of
                    ' the assigned format, so the chain continues from the application.
                    .result = .prev.result
                    .resolved = True
                Else
                    Dim app As Object = .prev.result.Obj
                    Dim r As Object = app.ReplaceFormat
                    ' Reading wraps the late-bound return as a cell-format result typed by
                    ' ExcelCellFormatType.
                    .result = ExcelCellFormatType.Result(r)
                    .resolved = True
                End If
            End With
            Return accessor.result
        End Function

    End Class

#End Region

End Class
