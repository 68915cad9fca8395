' Placeholder until the ServiceController replacement's own files are written.
