' Resolves "xlClassic3" to the fixed integer 3 under the Excel constants type. MEF finds the class
' through its export, and InitializeMetadata adds the nested parameterless action. When called,
' that action's Execute wraps 3 in an integer Result, stores it on the accessor, marks it resolved
' and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The class is exported by the IElementResolver contract so a MEF container can load it with the
''' other resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlClassic3Resolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    ''' <summary>
    ''' Registers one action in the inherited _actions list, so this class supplies only the
    ''' parameterless form.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClassic3"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the identifier can be read without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlclassic3"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
#Region "Actions"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the only test; scope and context play no part.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 3 is shared with xlClosed, so resolved integers are not unique per name.
            Const constantValue As Object = 3
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' The result is stored before the resolved flag is set, and the stored Result is
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
