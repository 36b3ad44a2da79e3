' Part of the stand-in for Microsoft.Office.Interop.Excel, written for this project.
' The report forms end with Marshal.ReleaseComObject(app). That call throws for any plain managed
' object, so Application is made the way .NET lets a managed class extend a COM class: it inherits a
' ComImport class, and its Shared constructor registers (ExtensibleClassFactory) a function that hands
' the runtime the COM object to wrap instead of asking Windows for one. That object is ManagedUnknown:
' a minimal IUnknown (QueryInterface/AddRef/Release) built here in managed code, holding no Excel.
' The runtime then treats an Application as a COM object: IsComObject is True and ReleaseComObject
' counts it down. Application's own members stay ordinary managed code.
' (Mono prints one "cant resolve internal call to ...ExcelComObject::.ctor" warning on stdout the
' first time an Application is made; the constructor of a ComImport class has no body by definition.)

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    <ComImport, Guid("5B8E0B0F-6C2A-4E43-9E0D-3A1F0C6B7D21"), EditorBrowsable(EditorBrowsableState.Never)>
    Public Class ExcelComObject
    End Class

    Friend NotInheritable Class ManagedUnknown
        <UnmanagedFunctionPointer(CallingConvention.StdCall)>
        Private Delegate Function QueryInterfaceFn(ByVal this As IntPtr, ByRef iid As Guid, ByRef ppv As IntPtr) As Integer
        <UnmanagedFunctionPointer(CallingConvention.StdCall)>
        Private Delegate Function RefCountFn(ByVal this As IntPtr) As Integer

        Private Const E_NOINTERFACE As Integer = &H80004002
        Private Shared ReadOnly IID_IUnknown As New Guid("00000000-0000-0000-C000-000000000046")
        ' The delegates are kept alive for as long as the process runs: the vtable points at them.
        Private Shared ReadOnly qiFn As QueryInterfaceFn = AddressOf QueryInterface
        Private Shared ReadOnly addRefFn As RefCountFn = AddressOf AddRef
        Private Shared ReadOnly releaseFn As RefCountFn = AddressOf Release
        Private Shared vtable As IntPtr
        Private Shared ReadOnly refCounts As New Dictionary(Of IntPtr, Integer)

        ' ObjectCreationDelegate: returns a new IUnknown with one reference, owned by the runtime's wrapper.
        Public Shared Function Create(ByVal aggregator As IntPtr) As IntPtr
            SyncLock refCounts
                If vtable = IntPtr.Zero Then
                    vtable = Marshal.AllocHGlobal(IntPtr.Size * 3)
                    Marshal.WriteIntPtr(vtable, 0, Marshal.GetFunctionPointerForDelegate(qiFn))
                    Marshal.WriteIntPtr(vtable, IntPtr.Size, Marshal.GetFunctionPointerForDelegate(addRefFn))
                    Marshal.WriteIntPtr(vtable, IntPtr.Size * 2, Marshal.GetFunctionPointerForDelegate(releaseFn))
                End If
                Dim obj As IntPtr = Marshal.AllocHGlobal(IntPtr.Size)
                Marshal.WriteIntPtr(obj, vtable)
                refCounts(obj) = 1
                Return obj
            End SyncLock
        End Function

        Private Shared Function QueryInterface(ByVal this As IntPtr, ByRef iid As Guid, ByRef ppv As IntPtr) As Integer
            If iid = IID_IUnknown Then
                ppv = this
                AddRef(this)
                Return 0
            End If
            ppv = IntPtr.Zero
            Return E_NOINTERFACE
        End Function

        Private Shared Function AddRef(ByVal this As IntPtr) As Integer
            SyncLock refCounts
                refCounts(this) += 1
                Return refCounts(this)
            End SyncLock
        End Function

        Private Shared Function Release(ByVal this As IntPtr) As Integer
            SyncLock refCounts
                Dim n As Integer = refCounts(this) - 1
                If n = 0 Then
                    refCounts.Remove(this)
                    Marshal.FreeHGlobal(this)
                Else
                    refCounts(this) = n
                End If
                Return n
            End SyncLock
        End Function
    End Class

End Namespace
