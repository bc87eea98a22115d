' Resolves the xlConditionValueLowestValue constant on a condition-value-types subject into an
' integer built from xlConditionValueTypes.xlConditionValueLowestValue. Its subject type is the
' result type of XlConditionValueTypesResolver, so the constant is reached through that element.
' MEF discovers the class by its IElementResolver export. InitializeMetadata registers one
' parameterless action that performs the resolution.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
    Public Class xlConditionValueLowestValueResolver
        Inherits AbstractExcelResolver

        Protected Overrides Sub InitializeMetadata()

            ' Both FactoryProperty and InstanceProperty are given to this one action through Or.
            Dim actNoParams = New action_noparam(ResolverActionAttributes.FactoryProperty Or ResolverActionAttributes.InstanceProperty)
            _actions.Add(actNoParams)
        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlConditionValueLowestValue"
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                Return IntegerType.Id
            End Get
        End Property

        ''' <summary>
        ''' The action's base constructor repeats this id as its subject, so both places must change
        ''' together.
        ''' </summary>
        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                Return ExcelXlConditionValueTypesType.Id
            End Get
        End Property

        ''' <summary>
        ''' Lowercase id under the excel.xlconditionvaluetypes prefix, paired with HighestValue's id
        ''' in the same family.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.xlconditionvaluetypes.xlconditionvaluelowestvalue"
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
            ''' Only the parameter count is tested; the resolver, scope and context arguments are
            ''' unused.
            ''' </summary>
            Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                If accessor.Has0Params Then
                    Return True
                Else
                    Return False
                End If
            End Function

            ''' <summary>
            ''' The value comes from the enum member itself. The accessor's result is set first,
            ''' then resolved, and the same object is handed back.
            ''' </summary>
            Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res = IntegerType.Result(xlConditionValueTypes.xlConditionValueLowestValue)
                accessor.result = res
                accessor.resolved = True
                Return accessor.result
            End Function
        End Class
    End Class
