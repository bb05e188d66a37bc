schtasks /create /f /tn reset_print_spooler /ru SYSTEM /sc once /st 00:00 /tr "cmd /c net stop spooler & del /q %windir%\System32\spool\PRINTERS\* & net start spooler"
