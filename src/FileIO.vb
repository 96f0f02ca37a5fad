''' <summary>
''' Access rights, share modes and creation dispositions for CreateFile, whose entry point stands
''' in NativeMethods.vb.
''' </summary>
Partial Friend Module FileIO

    Friend Const FILE_SHARE_READ As Int32 = 1
    Friend Const FILE_SHARE_WRITE As Int32 = 2
    Friend Const GENERIC_READ As Int32 = &H80000000
    Friend Const GENERIC_WRITE As Int32 = &H40000000
    Friend Const OPEN_EXISTING As Int32 = 3

End Module
