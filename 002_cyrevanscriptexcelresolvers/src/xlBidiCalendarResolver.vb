' Resolves the name xlBidiCalendar to the integer 3 in the Excel constants subject type. The class
' is exported via MEF as an IElementResolver. InitializeMetadata stores a single GET action in the
' inherited _actions list. When an access has no parameters, that action sets the accessor's
' result to 3, flags it resolved and returns the result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlBidiCalendarResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' GET is the only attribute on the only action, so parameterised or non-read uses get no
        ' action here.
        Dim action As New action_noparam(ResolverActionAttributes.GET)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBidiCalendar"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlbidicalendar"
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

#Region "Actions"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' For example, an access with no arguments returns True; adding any parameter turns
            ' Has0Params false and this returns False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim _result As Result

                ' The literal 3 goes into a new Result per call; resolver, scope and context are
                ' not consulted.
                _result = IntegerType.Result(3)
                accessor.result = _result
                accessor.resolved = True

            Return accessor.result

        End Function
    End Class

#End Region


End Class
