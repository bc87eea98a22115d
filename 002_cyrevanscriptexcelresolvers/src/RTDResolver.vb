' Exports an element resolver named RTD that the composition container discovers through
' IElementResolver. It registers two actions in _actions. The first takes a previous result typed
' as an Excel application, reads its RTD member and wraps it as an RTD-typed result. The second
' matches a previous worksheet-function result and declares a fixed, ordered list of parameters.
' The subject and result type lists pair up with these two actions in the same order.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class RTDResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles the step that follows an Excel application element and yields its RTD object.
    ''' </summary>
    Public Class action_application_rtd
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Registers the action under the name "application", taking the Excel application type
            ' as subject and producing the Excel RTD type.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRTDType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext,
                                   accessor As ElementAccessor) As Boolean
            ' The match rests only on the TypeId of the previous accessor's result. A previous
            ' result of any other type returns False, so this action is not chosen.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext,
                                 accessor As ElementAccessor) As Object
            Dim app As Object = accessor.prev.result.Obj
            ' app is declared As Object, so RTD is bound late at run time. An object without that
            ' member raises a run-time error here rather than a compile error.
            Dim obj As Object = app.RTD
            ' Both the result and the resolved flag are set on the accessor before returning, so
            ' the caller can read the outcome from the accessor as well as from the return value.
            accessor.result = ExcelRTDType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Partial Public Class action_worksheetfunction_rtd
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' Unlike the application action, the result type here is the generic ObjectType rather
            ' than an Excel-specific type.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext,
                                   accessor As ElementAccessor) As Boolean
            ' As above, only the TypeId of the previous result decides the match.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class


    ''' <summary>
    ''' Fills _actions with the two actions; each action is fully built before it is added.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_application_rtd(0)
        _actions.Add(action)

        Dim actionR As New action_worksheetfunction_rtd(0)
        'Add parameters here
        Dim t1 As New ElementResolverParameter("progID", ObjectType.Id, False)
        actionR.Add(t1)
        Dim t2 As New ElementResolverParameter("server", ObjectType.Id, False)
        actionR.Add(t2)
        Dim t3 As New ElementResolverParameter("topic1", ObjectType.Id, False)
        actionR.Add(t3)
        Dim t4 As New ElementResolverParameter("topic2", ObjectType.Id, False)
        actionR.Add(t4)
        Dim t5 As New ElementResolverParameter("topic3", ObjectType.Id, False)
        actionR.Add(t5)
        Dim t6 As New ElementResolverParameter("topic4", ObjectType.Id, False)
        actionR.Add(t6)
        Dim t7 As New ElementResolverParameter("topic5", ObjectType.Id, False)
        actionR.Add(t7)
        Dim t8 As New ElementResolverParameter("topic6", ObjectType.Id, False)
        actionR.Add(t8)
        Dim t9 As New ElementResolverParameter("topic7", ObjectType.Id, False)
        actionR.Add(t9)
        Dim t10 As New ElementResolverParameter("topic8", ObjectType.Id, False)
        actionR.Add(t10)
        Dim t11 As New ElementResolverParameter("topic9", ObjectType.Id, False)
        actionR.Add(t11)
        Dim t12 As New ElementResolverParameter("topic10", ObjectType.Id, False)
        actionR.Add(t12)
        Dim t13 As New ElementResolverParameter("topic11", ObjectType.Id, False)
        actionR.Add(t13)
        Dim t14 As New ElementResolverParameter("topic12", ObjectType.Id, False)
        actionR.Add(t14)
        Dim t15 As New ElementResolverParameter("topic13", ObjectType.Id, False)
        actionR.Add(t15)
        Dim t16 As New ElementResolverParameter("topic14", ObjectType.Id, False)
        actionR.Add(t16)
        Dim t17 As New ElementResolverParameter("topic15", ObjectType.Id, False)
        actionR.Add(t17)
        Dim t18 As New ElementResolverParameter("topic16", ObjectType.Id, False)
        actionR.Add(t18)
        Dim t19 As New ElementResolverParameter("topic17", ObjectType.Id, False)
        actionR.Add(t19)
        Dim t20 As New ElementResolverParameter("topic18", ObjectType.Id, False)
        actionR.Add(t20)
        Dim t21 As New ElementResolverParameter("topic19", ObjectType.Id, False)
        actionR.Add(t21)
        Dim t22 As New ElementResolverParameter("topic20", ObjectType.Id, False)
        actionR.Add(t22)
        Dim t23 As New ElementResolverParameter("topic21", ObjectType.Id, False)
        actionR.Add(t23)
        Dim t24 As New ElementResolverParameter("topic22", ObjectType.Id, False)
        actionR.Add(t24)
        Dim t25 As New ElementResolverParameter("topic23", ObjectType.Id, False)
        actionR.Add(t25)
        Dim t26 As New ElementResolverParameter("topic24", ObjectType.Id, False)
        actionR.Add(t26)
        Dim t27 As New ElementResolverParameter("topic25", ObjectType.Id, False)
        actionR.Add(t27)
        Dim t28 As New ElementResolverParameter("topic26", ObjectType.Id, False)
        actionR.Add(t28)
        Dim t29 As New ElementResolverParameter("topic27", ObjectType.Id, False)
        actionR.Add(t29)
        Dim t30 As New ElementResolverParameter("topic28", ObjectType.Id, False)
        actionR.Add(t30)
        ' actionR is added only after all 30 parameters are attached.
        _actions.Add(actionR)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "RTD"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The list is comma-joined in the same order the actions are added, application first
            ' and worksheet function second.
            Return ExcelApplicationType.Id & "," & ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This follows the same order as the subject list: the RTD type comes from the
            ' application action and the generic object type from the worksheet-function action.
            Return ExcelRTDType.Id & "," & ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id lets other code refer to the resolver without an instance; TypeId returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.rtd"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rtd"
        End Get
    End Property
End Class
