' Exposes a read-only Boolean element named "PrintSettings" for script subjects whose previous
' result carries the Excel custom-view type id. The resolver registers one action. That action
' claims a step by comparing type ids, then reads PrintSettings from the underlying object and
' wraps the value with BooleanType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Returns whether Excel prints the notes along with the associated worksheet.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrintSettingsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The custom-view action is the only one added here, built with attributes value 0, so custom
    ''' views are the only subject this resolver serves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As action_customview_printsettings = New action_customview_printsettings(0)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PrintSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must match the id the action passes to its base constructor and tests in CanHandle,
            ' or the advertised subject and the accepted subject would differ.
            Return ExcelCustomViewType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.printsettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "printsettings"
        End Get
    End Property

    Public Class action_customview_printsettings
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("customview", attributes, ExcelCustomViewType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' accessor.prev.result is read without a check, so a step with no previous result
            ' raises a NullReferenceException instead of returning False.
            If accessor.prev.result.TypeId = ExcelCustomViewType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Never checks accessor.isSettingValue, so an assignment in a script takes this same read
        ''' path.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim customview = accessor.prev.result.Obj

            Dim value = customview.PrintSettings

            ' The result is both stored on the accessor, flagged resolved, and returned, so
            ' callers can use either.
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
