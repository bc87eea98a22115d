' Exposes the MapPaperSize member of an Excel application object to scripts as a boolean that can
' be read or assigned. The exported resolver describes itself through its name, subject type id
' and result type id, and registers one nested action in InitializeMetadata. When a script reaches
' this element, the action checks the type of the previous step's result. It then either writes
' the script value into the application object or wraps the current value as a boolean result.
Imports cyrevan.script.common
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition

'''<summary> MapPaperSizeResolver </summary>
<Export(GetType(IElementResolver))>
Public Class MapPaperSizeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This resolver holds only this one action, so the same action serves both reads and writes of
    ''' MapPaperSize.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_application_mappapersize = New action_application_mappapersize(0)
        _actions.Add(action_application_mappapersize)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MapPaperSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mappapersize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mappapersize"
        End Get
    End Property


    Public Class action_application_mappapersize
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the previous result carries the Excel application type id, which
        ''' is the subject id passed to the base constructor; any other subject returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' After an assignment the result is the application itself, not the boolean, so a
            ' chained script step keeps operating on the application. A read instead wraps the
            ' member's value with BooleanType.Result.
            If accessor.isSettingValue Then
                ' The boolean from the script value goes through ScriptUtils.UndoubleQuotes before
                ' it is assigned to the object's member.
                Dim boolVal = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.MapPaperSize = boolVal
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.MapPaperSize

                accessor.result = BooleanType.Result(value)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
