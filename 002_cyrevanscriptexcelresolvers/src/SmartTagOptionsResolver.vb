' Registers a script element that reads the SmartTagOptions property from a workbook object and
' returns it typed as ExcelSmartTagOptionsType. Its single action accepts only a previous result
' whose type id is ExcelWorkbookType. The class is exported through MEF as an IElementResolver so
' it can be discovered with the other resolvers.
Imports cyrevan.script.excel.domain
Imports cyrevan.script.common
Imports cyrevan.core.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class SmartTagOptionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, and it declares no parameters. Execute reads no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_smarttagoptions As New action_workbook_smarttagoptions(0)
        _actions.Add(action_workbook_smarttagoptions)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmartTagOptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This id must match both the result type passed to the action's constructor and the
            ' wrapper used in Execute.
            Return ExcelSmartTagOptionsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smarttagoptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smarttagoptions"
        End Get
    End Property



#Region "ACTIONS"

    Class action_workbook_smarttagoptions
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelSmartTagOptionsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a workbook subject qualifies. Every other previous result type returns False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim Subject = accessor.prev.result.Obj
            ' The property is read directly from the previous element's object. The value is then
            ' wrapped as ExcelSmartTagOptionsType so later elements resolve against that type id.
            Dim ReturnValue = Subject.SmartTagOptions
            accessor.result = ExcelSmartTagOptionsType.Result(ReturnValue)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

#End Region

End Class
