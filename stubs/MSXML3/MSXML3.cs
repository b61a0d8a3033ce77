/*
 * Stand-in for the file msxml3.dll in the Windows system folder (MSXML 3.0 SP11, file version 8.110).
 * 003's kenshin_xml.vb InitXMLDoc finds it through GetSystemDirectoryA (stubs/native: the DRS folder
 * /drs/win3, where the start command copies this assembly with the program) and reads only its file version, to
 * choose how the patient ids are filled (8 > 4: gMSXMLVersion = IE5). The DOM itself is Microsoft.XMLDOM in
 * stubs/Com/MsXml.cs.
 */
[assembly: System.Reflection.AssemblyFileVersion("8.110.7601.24000")]
