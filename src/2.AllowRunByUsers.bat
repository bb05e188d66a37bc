icacls "%windir%\System32\Tasks\reset_print_spooler" /grant Users:RX
