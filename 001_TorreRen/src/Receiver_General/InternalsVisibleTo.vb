Option Strict On
Option Explicit On

' The receiving-service stand-in (assembly "Receiver", stubs/Receiver) serves the two SOAP
' contracts with these same Friend message and data contract types, so both sides of the wire
' stay one definition.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Receiver")>
