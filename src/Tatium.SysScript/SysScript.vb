Imports System.Reflection
Imports Microsoft.CodeAnalysis
Imports Microsoft.CodeAnalysis.VisualBasic

Namespace Global.Tatium.SysScript
    ''' <summary>
    ''' The script engine of the stored server code (SysFormListBtn.ServerBody): SourceCode holds the
    ''' statements of a Visual Basic function body that Running compiles and runs. The body sees
    ''' G_objService (AWSysBase.SysServer), objPara() (the posted parameters, objPara(20) the page) and
    ''' objInfo() (objInfo(0) the SysBaseAjax answer), with Option Strict Off and the site's usual
    ''' imports; it may Return False to report that it failed. References are the site's loaded
    ''' assemblies and those AddReference names.
    ''' </summary>
    Public Class SysScript
        Private Const SCRIPT_CLASS As String = "SysScriptCode"
        ' source and references -> compiled Running method: each compilation loads an assembly for good
        Private Shared ReadOnly s_oCompiled As New Dictionary(Of String, MethodInfo)

        Private ReadOnly m_bInMemory As Boolean
        Private ReadOnly m_aRefPaths As New List(Of String)

        Public Property SourceCode As String = ""

        ''' <summary>bInMemory: the compiled code is loaded from memory (else from a file in the temp folder).</summary>
        Public Sub New(ByVal bInMemory As Boolean)
            m_bInMemory = bInMemory
        End Sub

        ''' <summary>Adds an assembly file the code may use (a Windows path separator reads as this system's).</summary>
        Public Sub AddReference(ByVal strPath As String)
            m_aRefPaths.Add(strPath.Replace("\"c, IO.Path.DirectorySeparatorChar))
        End Sub

        ''' <summary>Compiles SourceCode and runs it: False when it does not compile (the errors go to the debug log) or the code returns False.</summary>
        Public Function Running(ByVal G_objService As AWSysBase.SysServer, ByVal objPara() As Object, ByVal objInfo() As Object) As Boolean
            Dim oMethod As MethodInfo = Compile(G_objService)
            If oMethod Is Nothing Then Return False
            Try
                Return CBool(oMethod.Invoke(Nothing, New Object() {G_objService, objPara, objInfo}))
            Catch ex As TargetInvocationException
                Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
                Throw
            End Try
        End Function

        Private Function Compile(ByVal oService As AWSysBase.SysServer) As MethodInfo
            Dim strKey As String = String.Join("|", m_aRefPaths) & vbLf & SourceCode
            SyncLock s_oCompiled
                If s_oCompiled.ContainsKey(strKey) Then Return s_oCompiled(strKey)
            End SyncLock
            Dim strSource As String = "Imports System" & vbLf & "Imports System.Data" & vbLf & "Imports System.Xml" & vbLf &
                "Imports System.Collections.Generic" & vbLf & "Imports Microsoft.VisualBasic" & vbLf &
                "Public Class " & SCRIPT_CLASS & vbLf &
                "Public Shared Function Running(ByVal G_objService As AWSysBase.SysServer, ByVal objPara() As Object, ByVal objInfo() As Object) As Boolean" & vbLf &
                "Running = True" & vbLf & SourceCode & vbLf & "End Function" & vbLf & "End Class"
            Dim aRefs As New List(Of MetadataReference)
            Dim oNames As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each oAsm As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                If oAsm.IsDynamic OrElse String.IsNullOrEmpty(oAsm.Location) Then Continue For
                If oNames.Add(oAsm.GetName().Name) Then aRefs.Add(MetadataReference.CreateFromFile(oAsm.Location))
            Next
            For Each strPath As String In m_aRefPaths
                aRefs.Add(MetadataReference.CreateFromFile(strPath))
            Next
            Dim oOptions As New VisualBasicCompilationOptions(OutputKind.DynamicallyLinkedLibrary, optionStrict:=OptionStrict.Off, optionInfer:=True)
            Dim oComp As VisualBasicCompilation = VisualBasicCompilation.Create("SysScript" & Guid.NewGuid().ToString("N"),
                {VisualBasicSyntaxTree.ParseText(strSource)}, aRefs, oOptions)
            Using oStream As New IO.MemoryStream
                Dim oResult As Emit.EmitResult = oComp.Emit(oStream)
                If Not oResult.Success Then
                    oService.Sys_WriteDebug("SysScript", String.Join(vbCrLf, oResult.Diagnostics.Where(Function(d) d.Severity = DiagnosticSeverity.Error).Select(Function(d) d.ToString())))
                    Return Nothing
                End If
                Dim oAsm As Assembly
                If m_bInMemory Then
                    oAsm = Assembly.Load(oStream.ToArray())
                Else
                    Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), oComp.AssemblyName & ".dll")
                    IO.File.WriteAllBytes(strFile, oStream.ToArray())
                    oAsm = Assembly.LoadFrom(strFile)
                End If
                Dim oMethod As MethodInfo = oAsm.GetType(SCRIPT_CLASS).GetMethod("Running")
                SyncLock s_oCompiled
                    s_oCompiled(strKey) = oMethod
                End SyncLock
                Return oMethod
            End Using
        End Function
    End Class
End Namespace
