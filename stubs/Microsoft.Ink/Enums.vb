' Stand-in for Microsoft.Ink (Tablet PC SDK), which is Windows-only: the enum members IRCPaint uses.

Public Enum InkOverlayEditingMode
    Ink
    Delete
End Enum

Public Enum InkClipboardFormats
    Bitmap
End Enum

Public Enum InkClipboardModes
    [Default]
    Copy
End Enum

Public Enum PersistenceFormat
    Base64InkSerializedFormat
End Enum
