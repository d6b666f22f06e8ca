' Stand-in for DevExpress: placeholder so the project builds.
