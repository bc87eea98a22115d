' Maps the name xlTop, used on a subject of ExcelConstantsType, to the fixed integer -4160. MEF
' discovers the class through its IElementResolver export. InitializeMetadata adds one Constant
' action. That action's CanHandle admits only zero-argument access, and its Execute wraps -4160
' with IntegerType.Result, stores it in the accessor and flags the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

' ***********************************************************************************************************
' xlTop Constant
' ***********************************************************************************************************

' xlTop specifies that a structure should be cleared under the moving element.
<Export(GetType(IElementResolver))>
Public Class xlTopResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action the class adds to _actions.
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTop"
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
            ' The Id is the lowercased Name under an "excel.constants." prefix. TypeId returns the
            ' same string, so the instance id and the shared id cannot differ.
            Return "excel.constants.xltop"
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds and must be
            ' changed together with them.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' CanHandle returns False for any access that passes arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Every call yields the negative value -4160. It is stored in accessor.result before
            ' resolved is set, and the stored object is what gets returned.
            Dim result = IntegerType.Result(-4160)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
