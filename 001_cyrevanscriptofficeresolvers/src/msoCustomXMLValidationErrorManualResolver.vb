' Returns the fixed integer 2 for this name when it is applied, without arguments, to a custom XML
' validation error type value. MEF discovers the class through its IElementResolver export.
' InitializeMetadata adds one hidden action, and Execute on that action puts an IntegerType result
' on the accessor and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoCustomXMLValidationErrorManualResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam(ResolverActionAttributes.ATTRIBUTE_HIDDEN)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoCustomXMLValidationErrorManual"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The constant comes back as an integer, not as the enum type it sits under.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoCustomXMLValidationErrorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id prefix matches the validation error type's id, with this constant's lowercase
            ' name appended.
            Return "office.msocustomxmlvalidationerrortype.msocustomxmlvalidationerrormanual"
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
            ' Subject and result ids must agree with SubjectTypeIds and ResultTypeIds of the outer
            ' class.
            MyBase.New("noparam", attributes, OfficeMsoCustomXMLValidationErrorTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A call with any argument is refused by this action.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The shown constants of this subject are 0, 1 and 2; Manual holds 2, and changing it
            ' could collide with a sibling.
            Dim resultValue As Result = IntegerType.Result(2)

            accessor.result = resultValue
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
