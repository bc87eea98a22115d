' Resolves the script constant xlList1 to the integer 10 when it appears without parameters. The
' IElementResolver export lets MEF discover the class. InitializeMetadata registers a single
' action. Its CanHandle approves only zero-parameter accessors, and its Execute stores the value
' on the accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
 
<Export(GetType(IElementResolver))> _
Public Class xlList1Resolver : Inherits AbstractExcelResolver
 
    Protected Overrides Sub InitializeMetadata()
        ' Dynamic and BestMatch are combined bitwise with Or. This single action is everything the
        ' class adds to _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Dynamic Or ResolverActionAttributes.BestMatch)
        _actions.Add(action_noparam)
    End Sub
     
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlList1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.constants.xllist1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId returns the shared Id, so instance and class share the key
            ' "excel.constants.xllist1", which is Name lower-cased after the fixed prefix.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
         
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here duplicate SubjectTypeIds and ResultTypeIds and must
            ' stay equal to them.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub
                                  
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute relies on the gate and does not check parameters. It sets accessor.result to
            ' the wrapped 10, marks it resolved, and returns the same object.
            accessor.result = IntegerType.Result(10)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
