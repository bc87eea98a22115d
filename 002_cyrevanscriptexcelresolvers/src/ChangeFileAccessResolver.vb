' Lets a script call ChangeFileAccess on an Excel workbook with one, two or three arguments.
' InitializeMetadata declares the three parameters in order: Mode, WritePassword and Notify. At
' run time CanHandle requires a workbook as the previous result. Execute then picks a branch by
' argument count, parses each supplied argument in position order and makes a late-bound call with
' exactly that many arguments.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ChangeFileAccessResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        '#############################
        Dim action_workbook_changefileaccess As New action_workbook_changefileaccess(ResolverActionAttributes.None)
        ' Mode is typed as the XlFileAccess enumeration type. The two later parameters are
        ' declared as plain ObjectType.
        Dim action_workbook_changefileaccess_par_Mode As New ElementResolverParameter("Mode", ExcelXlFileAccessType.Id, False)
        action_workbook_changefileaccess.Add(action_workbook_changefileaccess_par_Mode)
        Dim action_workbook_changefileaccess_par_WritePassword As New ElementResolverParameter("WritePassword", ObjectType.Id, False)
        action_workbook_changefileaccess.Add(action_workbook_changefileaccess_par_WritePassword)
        Dim action_workbook_changefileaccess_par_Notify As New ElementResolverParameter("Notify", ObjectType.Id, False)
        action_workbook_changefileaccess.Add(action_workbook_changefileaccess_par_Notify)

        ' The parameters are attached in positional order, so param1, param2 and param3 in Execute
        ' line up with Mode, WritePassword and Notify.
        _actions.Add(action_workbook_changefileaccess)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangeFileAccess"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changefileaccess"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changefileaccess"
        End Get
    End Property

    Public class action_workbook_changefileaccess
        Inherits ElementResolverAction

        'workbook.ChangeFileAccess -> EmptyType 
        Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a workbook result is accepted; the branches below rely on this for the type of
            ' obj.
            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            With accessor
            
            ' The branches test Has1Params, then Has2Params, then Has3Params. For example, a
            ' script giving Mode and WritePassword reaches the second branch and calls
            ' ChangeFileAccess(p1, p2); the trailing arguments that were not given are simply not
            ' passed.
            If .Has1Params Then                
                   		
                Dim obj As Object = .prev.result.Obj                
                	
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(.param1)
                
                obj.ChangeFileAccess(p1)
                
                ' Each branch hands back the workbook's own result rather than an EmptyType
                ' result, so the chain stays on the workbook.
                .result = .prev.result
                .resolved = True

            ElseIf .Has2Params Then                
                   		
                Dim obj As Object = .prev.result.Obj                
                	
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(.param1)
                ' Each supplied argument is parsed separately by ScriptUtils.ParseAccessorParam,
                ' in position order.
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(.param2)
                
                obj.ChangeFileAccess(p1, p2)
                
                .result = .prev.result
                .resolved = True

            ElseIf .Has3Params Then                
                   		
                Dim obj As Object = .prev.result.Obj                
                	
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(.param3)
                
                ' With all three arguments given, Mode, WritePassword and Notify are forwarded in
                ' declaration order.
                obj.ChangeFileAccess(p1, p2, p3)
                
                .result = .prev.result
                .resolved = True

            End If
            
            ' If none of the three counts matches, result and resolved keep whatever values the
            ' accessor already held, and that result is returned.
            Return .result
            End With

        End Function
    End Class

End Class
