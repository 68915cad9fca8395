' Placeholder until the OleDb replacement's own files are written.
