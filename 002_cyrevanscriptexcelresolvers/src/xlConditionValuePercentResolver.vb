' Resolves the xlConditionValuePercent constant on a condition-value-types subject into an integer
' built from xlConditionValueTypes.xlConditionValuePercent. The subject id matches the result type
' of XlConditionValueTypesResolver, which links the two. The class is exported to MEF as an
' IElementResolver. InitializeMetadata registers a single parameterless action that does the
' resolution.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValuePercentResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' The single action holds both flags, joined with Or.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValuePercent"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                ' Ties this member to the condition-value-types result; the action's base
                ' constructor repeats this id.
                Return ExcelXlConditionValueTypesType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Distinct from the Percentile id only by its final segment, so the two must not
                ' be swapped.
                Return "excel.xlconditionvaluetypes.xlconditionvaluepercent"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property ImageKeys() As String
            Get
                Return "constant"
            End Get
        End Property

        Public Class action_noparam
            Inherits ElementResolverAction
            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("noparam", attributes, ExcelXlConditionValueTypesType.Id, IntegerType.Id)
            End Sub

            ''' <summary>
            ''' Accepts only when the accessor has no parameters; scope and context do not matter.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The integer follows the enum member's definition. Setting result before resolved
            ''' keeps the accessor consistent, and the stored object is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValuePercent)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
