' Lets scripts read or set a worksheet's EnableFormatConditionsCalculation flag as a boolean
' element. The resolver holds the fixed metadata: its name, the worksheet subject id, the boolean
' result id, the element id and the image key. InitializeMetadata registers a single nested
' action. That action accepts only a preceding worksheet result and branches on
' accessor.isSettingValue to either assign the flag or return it.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export means this class is discovered and instantiated through composition as an
''' IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableFormatConditionsCalculationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list with the worksheet action, passing Nothing as its
    ''' attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_worksheet_enableformatconditionscalculation(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableFormatConditionsCalculation"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableformatconditionscalculation"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableformatconditionscalculation"
        End Get
    End Property

    Public Class action_worksheet_enableformatconditionscalculation
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' "worksheet" is the subject key; the two ids declare that a worksheet goes in and a
            ' boolean comes out.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Declines unless the previous step's result is typed exactly as a worksheet.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' On a write, the supplied boolean goes through ScriptUtils.UndoubleQuotes and is
                ' then assigned to the worksheet's property.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableFormatConditionsCalculation = v
                End With
                ' Returning the worksheet rather than the new value keeps a script chain
                ' positioned on that sheet after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableFormatConditionsCalculation
                    ' On a read, the flag is wrapped with BooleanType.Result and the step is
                    ' marked resolved.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
