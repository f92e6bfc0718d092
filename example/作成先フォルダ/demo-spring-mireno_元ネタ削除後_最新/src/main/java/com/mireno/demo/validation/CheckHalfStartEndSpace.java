package com.mireno.demo.validation;

import java.lang.annotation.*;

import jakarta.validation.*;
import jakarta.validation.constraints.Pattern;

@Pattern(regexp = "(?s)(?! ).*(?<! )")
@ReportAsSingleViolation
@Constraint(validatedBy = {})
@Target({ElementType.FIELD, ElementType.METHOD})
@Retention(RetentionPolicy.RUNTIME)
public @interface CheckHalfStartEndSpace {
	String message() default "先頭と最後に半角空白を入れないでください。";
	Class<?>[] groups() default {};
	Class<? extends Payload>[] payload() default {};
}
