' Exposes the ShowTableStyleRowStripes flag of list objects and pivot tables to scripts as a
' boolean, and MEF exports the class as an IElementResolver. There are two nested actions, one per
' subject type, and each is added in InitializeMetadata. Each action's CanHandle compares the
' previous element's result type id with its own subject type. Execute then writes the flag and
' returns the subject, or reads it and returns a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ShowTableStyleRowStripesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' List object variant; the base constructor receives the listobject key together with
    ''' ExcelListObjectType.Id as subject and BooleanType.Id as result.
    ''' </summary>
    Public Class action_listobject_showtablestylerowstripes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only list object results pass, so Execute can reach ShowTableStyleRowStripes on Obj
            ' without checking the type again.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For an assignment the value is taken from BooleanVal and stored on the list object,
            ' and the accessor result is left as the list object itself, so the assignment does
            ' not evaluate to the boolean.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowTableStyleRowStripes = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' For a read the stored flag is wrapped by BooleanType.Result, which gives the
                ' next step a boolean-typed value; resolved is set on both paths.
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowTableStyleRowStripes
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot table variant with the same logic, selected when the previous result carries
    ''' ExcelPivotTableType.Id.
    ''' </summary>
    Public Class action_pivottable_showtablestylerowstripes
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowTableStyleRowStripes = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowTableStyleRowStripes
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Both actions are constructed with attribute value 0; SubjectTypeIds joins the same two ids,
    ''' so adding or dropping an action here also means editing that list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_listobject_showtablestylerowstripes(0)
        _actions.Add(action)

        Dim pivotAction As New action_pivottable_showtablestylerowstripes(0)
        _actions.Add(pivotAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTableStyleRowStripes"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtablestylerowstripes"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtablestylerowstripes"
        End Get
    End Property
End Class
