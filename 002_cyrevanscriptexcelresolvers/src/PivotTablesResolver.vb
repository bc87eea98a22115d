' Resolves a worksheet element in a script to its pivot tables. InitializeMetadata registers one
' action, and that action's Execute reads the worksheet object from the previous accessor step,
' calls PivotTables on it with or without an index, wraps the value as an ObjectType result and
' marks the accessor resolved.
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver so the host can discover this resolver without a
''' direct reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class PivotTablesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheet_pivottables = New action_worksheet_pivottables(ResolverActionAttributes.None)
        ' Declares the single Index parameter, which feeds the one-argument branch of Execute.
        action_worksheet_pivottables.Add(New ElementResolverParameter("Index", ObjectType.Id, False))
        _actions.Add(action_worksheet_pivottables)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PivotTables"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivottables"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivottables"
        End Get
    End Property

    ''' <summary>
    ''' Retrieving of pivot tables
    ''' </summary>
    Public Class action_worksheet_pivottables
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Registers the action under the name worksheet, taking an Excel worksheet subject and
            ' producing an ObjectType result.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is checked, so the action applies
            ' only when the chain so far yields a worksheet.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params) Then
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is typed Object, so this PivotTables call is bound at run time against
                ' whatever the previous step held.
                Dim _ret = obj.PivotTables

                accessor.result = ObjectType.Result(_ret)
                accessor.resolved = True
            Else
                If accessor.Has1Params Then
                    Dim obj As Object = accessor.prev.result.Obj
                    ' The raw parameter is parsed first so the value passed to PivotTables matches
                    ' what was written in the script.
                    Dim elementObj = ScriptUtils.ParseAccessorParam(accessor.param1)
                    Dim _ret = obj.PivotTables(elementObj)

                    accessor.result = ObjectType.Result(_ret)
                    accessor.resolved = True
                End If
            End If

            ' With two or more parameters neither branch runs, resolved stays unset and whatever
            ' accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class

End Class
