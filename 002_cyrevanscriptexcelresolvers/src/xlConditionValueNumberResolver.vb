' Resolves the xlConditionValueNumber constant on a condition-value-types subject into an integer
' built from xlConditionValueTypes.xlConditionValueNumber. Its subject type is produced by
' XlConditionValueTypesResolver, so a script reaches it through that element. MEF picks up the
' class through its IElementResolver export. InitializeMetadata adds the one parameterless action
' that sets the result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValueNumberResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' Or folds FactoryProperty and InstanceProperty into the single attribute value this
            ' action carries.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValueNumber"
            End Get
        End Property

        ''' <summary>
        ''' Here integer is the type of the constant itself, not a numeric parameter.
        ''' </summary>
        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConditionValueTypesType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                ' Follows the excel.xlconditionvaluetypes prefix with the lowercase member name,
                ' like its sibling members.
                Return "excel.xlconditionvaluetypes.xlconditionvaluenumber"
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
            ''' Has0Params is the whole test; the other arguments are not used.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The value is fixed by the enum member. The accessor gets its result before resolved
            ''' is set, and the object read back from it is returned.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValueNumber)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
