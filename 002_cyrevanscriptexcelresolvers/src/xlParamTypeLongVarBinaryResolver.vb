' Resolves the script member xlParamTypeLongVarBinary on an ExcelXlParameterDataTypeType value to
' the integer -4. The resolver is exported as an IElementResolver. Its one action, registered in
' InitializeMetadata, only handles parameterless access, and Execute then writes the constant onto
' the accessor and marks it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' Exporting under IElementResolver is what lets the composition catalog include this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlParamTypeLongVarBinaryResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids must stay the same as SubjectTypeIds and ResultTypeIds declared on the
            ' resolver below.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' The answer depends only on Has0Params, so any argument list leads to False.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' The constant is negative. IntegerType.Result is given -4 directly, which is
                ' stored in accessor.result, resolved is set True, and the same value is returned.
                Dim result = IntegerType.Result(-4)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' A single action flagged StaticMember is the only entry this resolver puts into _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeLongVarBinary"
        End Get
    End Property





    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlParameterDataTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The shared Id and TypeId return the same lower-case string, so either can identify
            ' this resolver.
            Return "excel.xlparameterdatatype.xlparamtypelongvarbinary"
        End Get
    End Property
   
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is "constant", as for the other resolvers of this family.
            Return "constant"
        End Get
    End Property


End Class
