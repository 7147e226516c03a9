' SCAFFOLDING ONLY: placeholder declarations of the classes that the open issues fill in, so that the
' rest of the first commit compiles meanwhile. Each one leaves this file when its issue lands.
