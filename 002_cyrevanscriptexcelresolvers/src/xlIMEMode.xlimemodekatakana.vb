' Resolves the xlIMEModeKatakana constant to the integer 5 for the XlIMEMode subject. MEF
' discovers the class through its IElementResolver export. The single action added in
' InitializeMetadata carries the Constant attribute and accepts only parameterless uses. When run,
' it puts an integer Result on the accessor. Scripts arrive here from the XlIMEMode element
' because SubjectTypeIds equals XlIMEModeResolver's result type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeKatakanaResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is flagged Constant, as for every xlIMEMode value resolver.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeKatakana"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This child id sits under the excel.xlimemode prefix.
            Return "excel.xlimemode.xlimemodekatakana"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids equal the resolver's SubjectTypeIds and ResultTypeIds;
            ' change them as a pair.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action matches only when there are no parameters; otherwise it returns False.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 5. Storing it on the accessor with resolved True means the returned
            ' object is the one now held there.
            Dim result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
