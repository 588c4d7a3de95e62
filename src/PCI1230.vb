' Binds the native PCI1230.dll functions so managed code can open and close a board chosen by
' board_id, read or write a whole 32-bit word, and read or set single bits. Each call returns a
' UInt32 status to compare against the codes below, and read results come back through a ByRef
' argument.
Imports System
Imports System.Runtime.InteropServices


Module PCI1230

	' Function ErrCode
	Public Const PCI1230Success As UInt32 = 1024
    Public Const PCI1230ApiFailed As UInt32 = 1025
	Public Const PCI1230InvalidParam As UInt32 = 1026
	Public Const PCI1230DevNotFind As UInt32 = 1027

    ' Function prototype
    Declare Function Pci1230Open Lib "PCI1230.dll" (ByVal board_id As UInt32) As UInt32 
    Declare Function Pci1230Close Lib "PCI1230.dll" (ByVal board_id As UInt32) As UInt32 
    ''' <summary>
    ''' The value read lands in Data, while the return value carries only the status code.
    ''' </summary>
    Declare Function Pci1230Read Lib "PCI1230.dll" (ByVal board_id As UInt32, ByRef Data As UInt32) As UInt32 
    Declare Function Pci1230Write Lib "PCI1230.dll" (ByVal board_id As UInt32, ByVal writedata As UInt32) As UInt32 
    Declare Function Pci1230ReadDiBit Lib "PCI1230.dll" (ByVal board_id As UInt32, _
                                                         ByVal bit As UInt32, _
                                                         ByRef Data As UInt32) As UInt32 
    Declare Function Pci1230WriteDoBit Lib "PCI1230.dll" (ByVal board_id As UInt32, _
                                                          ByVal bit As UInt32, _
                                                          ByVal writedata As UInt32) As UInt32 
    Declare Function Pci1230ReadDoBit Lib "PCI1230.dll" (ByVal board_id As UInt32, _
                                                         ByVal bit As UInt32, _
                                                         ByRef Data As UInt32) As UInt32 


End Module
