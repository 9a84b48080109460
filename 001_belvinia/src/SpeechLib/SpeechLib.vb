' Declares two dual COM interfaces for use from managed code through the runtime's interop layer.
' One exposes a stream's audio format as a read-write property, and the other a counted, indexable
' and enumerable collection of token objects.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices


Namespace SpeechLib

    ''' <summary>
    ''' ComImport tells the runtime that the COM component supplies the implementation, so the Guid
    ''' must match that component's interface identifier.
    ''' </summary>
    <System.Runtime.InteropServices.ComImportAttribute(), _
     System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
     System.Runtime.InteropServices.GuidAttribute("6450336F-7D49-4CED-8097-49D6DEE37294")> _
    Public Interface ISpeechBaseStream

        <System.Runtime.InteropServices.DispId(1)> _
        Property Format() As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)> SpAudioFormat

    End Interface

    <System.Runtime.InteropServices.ComImportAttribute(), _
     System.Runtime.InteropServices.InterfaceTypeAttribute(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual), _
     System.Runtime.InteropServices.GuidAttribute("9285B776-2E7B-4BC0-B53E-580EB6FA967F"), _
     System.Reflection.DefaultMember("Item")> _
    Public Interface ISpeechObjectTokens
        Inherits System.Collections.IEnumerable

        <System.Runtime.InteropServices.DispId(1)> _
        ReadOnly Property Count() As Integer

        <System.Runtime.InteropServices.DispId(0)> _
        Function Item(<System.Runtime.InteropServices.In()> ByVal Index As Integer) As <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Interface)> SpObjectToken

    End Interface


End Namespace
