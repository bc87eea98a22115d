' Exposes the CopyObjectsWithCells property of the Excel application to scripts as a readable and
' writable value, through a resolver exported for composition as an IElementResolver. Its single
' action applies only after a step that produced an Excel application. An assignment writes the
' property and passes the application on, while a read wraps the current value as a boolean
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CopyObjectsWithCellsResolver
    Inherits AbstractExcelResolver

#Region "resolver metadata"

    ''' <summary>
    ''' No parameters are declared, since the action only reads or assigns the property.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim miCopyObjectsWithCells As New action_application_copyobjectswithcells(ResolverActionAttributes.None)
        _actions.Add(miCopyObjectsWithCells)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CopyObjectsWithCells"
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
            Return "excel.copyobjectswithcells"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "copyobjectswithcells"
        End Get
    End Property

#End Region

#Region "Resolver actions"

    Public Class action_application_copyobjectswithcells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Handles both assignment and reading; the setting branch returns early, so the getter
        ''' never runs after a write.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' setting
            If accessor.isSettingValue Then
                ' CStr turns the boolean into text, so True becomes "True", and the text passes
                ' through ScriptUtils.UndoubleQuotes before it is assigned to the property.
                Dim newVal = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim objVal = accessor.prev.result.Obj
                objVal.CopyObjectsWithCells = newVal
                ' Returning the application rather than the new value lets a further step in the
                ' chain keep working on the same application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            End If

            ' getting
            Dim appObjectVal = accessor.prev.result.Obj
            Dim isCopyObjectsWithCells = appObjectVal.CopyObjectsWithCells
            accessor.result = BooleanType.Result(isCopyObjectsWithCells)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region

End Class
