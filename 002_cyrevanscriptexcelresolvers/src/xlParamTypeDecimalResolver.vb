' Resolves the script member xlParamTypeDecimal on an ExcelXlParameterDataTypeType subject to the
' integer constant 3. Composition discovers the resolver through its IElementResolver export. Its
' metadata step adds one action, and that action answers only parameterless accesses by writing
' the constant onto the accessor and marking it resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlParamTypeDecimalResolver
    Inherits AbstractExcelResolver

#Region "action_noparam"

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is named "noparam" and takes the attributes passed in by
            ' InitializeMetadata. The resolver's SubjectTypeIds and ResultTypeIds repeat the same
            ' subject and result ids.
            MyBase.New("noparam", attributes, ExcelXlParameterDataTypeType.Id,
                        IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                    ' Has0Params is the whole test, so adding arguments to a script access makes
                    ' this action refuse it.
                    If accessor.Has0Params Then
                        Return True
                    End If
                    Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' For this member the constant is 3. The accessor ends up holding
                ' IntegerType.Result(3) with resolved True.
                Dim result = IntegerType.Result(3)
                accessor.result = result
                accessor.resolved = True
                Return accessor.result
        End Function

    End Class

#End Region

    Protected Overrides Sub InitializeMetadata()
        ' Exactly one action is registered, flagged StaticMember. It goes into the inherited
        ' _actions collection.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.StaticMember)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlParamTypeDecimal"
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
            ' Shared Id lets other code refer to this resolver without an instance. TypeId returns
            ' the same string.
            Return "excel.xlparameterdatatype.xlparamtypedecimal"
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


End Class
